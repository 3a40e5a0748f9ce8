' Stand-in for the event arguments and handlers of ComponentOne C1FlexGrid
' (namespace C1.Win.C1FlexGrid) that the program's handlers take.

Namespace C1.Win.C1FlexGrid

    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)
    Public Delegate Sub ValidateEditEventHandler(sender As Object, e As ValidateEditEventArgs)
    Public Delegate Sub KeyEditEventHandler(sender As Object, e As KeyEditEventArgs)
    Public Delegate Sub BeforeMouseDownEventHandler(sender As Object, e As BeforeMouseDownEventArgs)
    Public Delegate Sub OwnerDrawCellEventHandler(sender As Object, e As OwnerDrawCellEventArgs)
    Public Delegate Sub DragRowColEventHandler(sender As Object, e As DragRowColEventArgs)
    Public Delegate Sub RangeEventHandler(sender As Object, e As RangeEventArgs)
    Public Delegate Sub GetErrorInfoEventHandler(sender As Object, e As GetErrorInfoEventArgs)

    ''' <summary>A cell's row and column, and whether a handler cancels what is about to happen.</summary>
    Public Class RowColEventArgs
        Inherits EventArgs
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Public Sub New(row As Integer, col As Integer)
            _row = row
            _col = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public Property Cancel As Boolean
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs

        Public Sub New(row As Integer, col As Integer)
            MyBase.New(row, col)
        End Sub

        Public Sub New(row As Integer, col As Integer, cancel As Boolean)
            MyBase.New(row, col)
            Me.Cancel = cancel
        End Sub
    End Class

    ''' <summary>A key pressed in the cell editor.</summary>
    Public Class KeyEditEventArgs
        Inherits KeyEventArgs
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Public Sub New(row As Integer, col As Integer, e As KeyEventArgs)
            MyBase.New(e.KeyData)
            _row = row
            _col = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property
    End Class

    ''' <summary>A mouse press before the grid acts on it; Cancel stops the grid's own handling.</summary>
    Public Class BeforeMouseDownEventArgs
        Inherits MouseEventArgs

        Public Sub New(e As MouseEventArgs)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
        End Sub

        Public Property Cancel As Boolean
    End Class

    Public Class DragRowColEventArgs
        Inherits RowColEventArgs
        Private ReadOnly _position As Integer

        Public Sub New(row As Integer, col As Integer, position As Integer)
            MyBase.New(row, col)
            _position = position
        End Sub

        ''' <summary>Where the dragged row or column is dropped.</summary>
        Public ReadOnly Property Position As Integer
            Get
                Return _position
            End Get
        End Property
    End Class

    Public Class RangeEventArgs
        Inherits EventArgs
        Private ReadOnly _old As CellRange
        Private ReadOnly _new As CellRange

        Public Sub New(oldRange As CellRange, newRange As CellRange)
            _old = oldRange
            _new = newRange
        End Sub

        Public ReadOnly Property OldRange As CellRange
            Get
                Return _old
            End Get
        End Property

        Public ReadOnly Property NewRange As CellRange
            Get
                Return _new
            End Get
        End Property

        Public Property Cancel As Boolean
    End Class

    ''' <summary>Asks for the error text of a cell; a non-empty ErrorText marks the cell.</summary>
    Public Class GetErrorInfoEventArgs
        Inherits EventArgs
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Public Sub New(row As Integer, col As Integer)
            _row = row
            _col = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public Property ErrorText As String = ""
    End Class

    ''' <summary>
    ''' One cell about to be drawn. A handler may draw it itself and set Handled, or change Text,
    ''' Image or Style and let DrawCell paint the parts it asks for.
    ''' </summary>
    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Private ReadOnly _grid As C1FlexGridBase
        Private ReadOnly _g As Graphics
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer
        Private ReadOnly _bounds As Rectangle
        Private ReadOnly _measuring As Boolean

        Friend Sub New(grid As C1FlexGridBase, g As Graphics, row As Integer, col As Integer, bounds As Rectangle, style As CellStyle, text As String, image As Image, measuring As Boolean)
            _grid = grid
            _g = g
            _row = row
            _col = col
            _bounds = bounds
            Me.Style = style
            Me.Text = text
            Me.Image = image
            _measuring = measuring
        End Sub

        Public ReadOnly Property Graphics As Graphics
            Get
                Return _g
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return _bounds
            End Get
        End Property

        ''' <summary>True when the grid only measures the cell (auto-sizing) and nothing is shown.</summary>
        Public ReadOnly Property Measuring As Boolean
            Get
                Return _measuring
            End Get
        End Property

        Public Property Style As CellStyle
        Public Property Text As String
        Public Property Image As Image
        Public Property Handled As Boolean

        ''' <summary>Paints background, border and content of the cell with the current Text, Image and Style.</summary>
        Public Sub DrawCell()
            DrawCell(DrawCellFlags.All)
        End Sub

        Public Sub DrawCell(flags As DrawCellFlags)
            _grid.PaintCellParts(_g, _row, _col, _bounds, Style, Text, Image, flags)
            If flags = DrawCellFlags.All Then Handled = True
        End Sub
    End Class

End Namespace
