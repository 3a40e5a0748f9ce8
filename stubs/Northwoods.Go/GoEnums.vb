' Stand-in for Northwoods GoDiagram (Northwoods.Go): enumerations, event arguments and delegates.

Namespace Northwoods.Go

    ''' <summary>How PickObjectsInRectangle tests an object against the rectangle (flags).</summary>
    <Flags()> Public Enum GoPickInRectangleStyle
        Contained = 1
        IntersectsBounds = 2
        Intersects = 4
        SelectableOnly = 8
        AnyContained = 1
        AnyIntersectsBounds = 2
        AnyIntersects = 4
        GoPickTouchesRect = 4
        SelectableOnlyContained = 9
        SelectableOnlyIntersectsBounds = 10
        SelectableOnlyIntersects = 12
    End Enum

    Public Enum GoViewSnapStyle
        None = 0
        Jump = 1
        After = 2
    End Enum

    Public Enum GoViewGridStyle
        None = 0
        Dot = 1
        Cross = 2
        Line = 3
    End Enum

    Public Enum GoViewScrollBarVisibility
        Never = 0
        Show = 1
        IfNeeded = 2
    End Enum

    Public Enum GoViewSheetStyle
        None = 0
        Sheet = 1
    End Enum

    ''' <summary>Ids of the resize handles around an object; each is the spot (see GoObject) where the handle sits.</summary>
    Public Enum GoHandleID
        None = 0
        Middle = 1
        TopLeft = 2
        TopRight = 4
        BottomRight = 8
        BottomLeft = 16
        TopCenter = 32
        MiddleRight = 64
        BottomCenter = 128
        MiddleLeft = 256
        RelinkableFrom = 1024
        RelinkableTo = 1025
    End Enum

    Public Enum GoHandleStyle
        None = 0
        Rectangle = 1
        Ellipse = 2
        ResizeSquare = 3
    End Enum

    ''' <summary>Brush kinds: solid, gradients, and 256 + a HatchStyle number for hatches.</summary>
    Public Enum GoBrushStyle
        None = 0
        Solid = 1
        LinearGradientVertical = 2
        LinearGradientHorizontal = 3
        LinearGradientForwardDiagonal = 4
        LinearGradientBackwardDiagonal = 5
        LinearGradientMiddleVertical = 6
        LinearGradientMiddleHorizontal = 7
        HatchHorizontal = 256
        HatchDarkUpwardDiagonal = 277
        HatchLargeConfetti = 291
        HatchZigZag = 292
        HatchTrellis = 302
    End Enum

    Public Enum GoStrokeStyle
        Line = 0
        Bezier = 1
        Curve = 1
    End Enum

    Public Enum GoStrokeArrowheadStyle
        Polygon = 0
        Circle = 1
        Cross = 2
        Slash = 3
        Square = 4
    End Enum

    Public Enum GoLinkAdjustingStyle
        Calculate = 0
        Scale = 1
        Stretch = 2
        [End] = 3
    End Enum

    Public Enum GoPortStyle
        None = 0
        [Object] = 1
        Ellipse = 2
        Triangle = 3
        Rectangle = 4
        Diamond = 5
    End Enum

    Public Enum GoFigure
        None = 0
        Rectangle = 1
        RoundRectangle = 2
        Ellipse = 3
        Triangle = 4
        Diamond = 5
        Pentagon = 6
        Hexagon = 7
        Octagon = 8
        Cloud = 9
    End Enum

    Public Enum GoUndoManagerFlags
        None = 0
    End Enum

    ''' <summary>The phase of a mouse gesture passed to DoResize.</summary>
    Public Enum GoInputState
        Cancel = 0
        Start = 1
        [Continue] = 2
        Finish = 3
    End Enum

    Public Delegate Sub GoObjectEventHandler(sender As Object, e As GoObjectEventArgs)
    Public Delegate Sub GoSelectionEventHandler(sender As Object, e As GoSelectionEventArgs)
    Public Delegate Sub GoInputEventHandler(sender As Object, e As GoInputEventArgs)
    Public Delegate Sub GoChangedEventHandler(sender As Object, e As GoChangedEventArgs)

    ''' <summary>One mouse or key input, in view and document coordinates.</summary>
    Public Class GoInputEventArgs
        Inherits EventArgs
        Public Property ViewPoint As Point
        Public Property DocPoint As PointF
        Public Property MouseEventArgs As MouseEventArgs
        Public Property Buttons As MouseButtons
        Public Property Modifiers As Keys
        Public Property Key As Keys
        Public Property Delta As Integer
        Public Property DoubleClick As Boolean
        Public Sub New()
        End Sub
        Public Sub New(other As GoInputEventArgs)
            If other Is Nothing Then Return
            ViewPoint = other.ViewPoint : DocPoint = other.DocPoint : MouseEventArgs = other.MouseEventArgs
            Buttons = other.Buttons : Modifiers = other.Modifiers : Key = other.Key : Delta = other.Delta : DoubleClick = other.DoubleClick
        End Sub
        Public ReadOnly Property Control As Boolean
            Get
                Return (Modifiers And Keys.Control) = Keys.Control
            End Get
        End Property
        Public ReadOnly Property Shift As Boolean
            Get
                Return (Modifiers And Keys.Shift) = Keys.Shift
            End Get
        End Property
        Public ReadOnly Property Alt As Boolean
            Get
                Return (Modifiers And Keys.Alt) = Keys.Alt
            End Get
        End Property
    End Class

    Public Class GoObjectEventArgs
        Inherits GoInputEventArgs
        Public Sub New(obj As GoObject, evt As GoInputEventArgs)
            MyBase.New(evt)
            GoObject = obj
        End Sub
        Public ReadOnly Property GoObject As GoObject
    End Class

    Public Class GoSelectionEventArgs
        Inherits EventArgs
        Public Sub New(obj As GoObject)
            GoObject = obj
        End Sub
        Public ReadOnly Property GoObject As GoObject
    End Class

    ''' <summary>Describes one change of an object or document, with the old and new values.</summary>
    Public Class GoChangedEventArgs
        Inherits EventArgs
        Public Property Hint As Integer
        Public Property SubHint As Integer
        Public Property [Object] As Object
        Public Property OldInt As Integer
        Public Property OldValue As Object
        Public Property OldRect As RectangleF
        Public Property NewInt As Integer
        Public Property NewValue As Object
        Public Property NewRect As RectangleF
        Public Property Document As GoDocument

        Public Function GetValue(undo As Boolean) As Object
            Return If(undo, OldValue, NewValue)
        End Function
        Public Function GetInt(undo As Boolean) As Integer
            Return If(undo, OldInt, NewInt)
        End Function
        Public Function GetFloat(undo As Boolean) As Single
            Return If(undo, OldRect.X, NewRect.X)
        End Function
        Public Function GetSize(undo As Boolean) As SizeF
            Return If(undo, OldRect.Size, NewRect.Size)
        End Function
        Public Function GetPoint(undo As Boolean) As PointF
            Return If(undo, OldRect.Location, NewRect.Location)
        End Function
        Public Function GetRect(undo As Boolean) As RectangleF
            Return If(undo, OldRect, NewRect)
        End Function
    End Class

End Namespace
