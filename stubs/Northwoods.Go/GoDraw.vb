' Stand-in for Northwoods GoDiagram (Northwoods.Go.Draw): GoColorControl and GoColorForm, colour pickers.

Namespace Northwoods.Go.Draw

    Public Enum GoPropertyModifierChoice
        ReadShared = 0
        ReadPrimary = 1
        WriteAll = 2
    End Enum

    Public Enum GoPropertyModifierPart
        Draw = 0
        Fill = 1
        Text = 2
    End Enum

    ''' <summary>A colour swatch: a click opens a colour dialog; a new choice raises ColorChanged.</summary>
    Public Class GoColorControl
        Inherits Control

        Private mColor As Color = Color.Black
        Public Event ColorChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Size = New Size(60, 20)
        End Sub

        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(value As Color)
                If value = mColor Then Return
                mColor = value
                Invalidate()
                OnColorChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property OldColor As Color = Color.Black
        Public Property SolidOnly As Boolean
        Public Property PropertyChoice As GoPropertyModifierChoice = GoPropertyModifierChoice.ReadShared
        Public Property PropertyPart As GoPropertyModifierPart = GoPropertyModifierPart.Draw
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property View As GoView

        Protected Overridable Sub OnColorChanged(e As EventArgs)
            RaiseEvent ColorChanged(Me, e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim r As Rectangle = ClientRectangle
            r.Width -= 1 : r.Height -= 1
            Using hb As New HatchBrush(HatchStyle.SmallCheckerBoard, Color.LightGray, Color.White)
                e.Graphics.FillRectangle(hb, r)
            End Using
            Using b As New SolidBrush(mColor)
                e.Graphics.FillRectangle(b, r)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, r)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog()
                dlg.Color = mColor
                dlg.FullOpen = True
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    OldColor = mColor
                    Color = dlg.Color
                End If
            End Using
        End Sub
    End Class

    ''' <summary>A small dialog to pick a colour, with an optional transparent choice.</summary>
    Public Class GoColorForm
        Inherits Form

        Private ReadOnly mSwatch As New GoColorControl()
        Private ReadOnly mTransparent As New CheckBox()
        Private mAllowTransparency As Boolean = True

        Public Sub New()
            Text = "Color"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            ClientSize = New Size(220, 136)
            Dim hint As New Label() With {.Text = "Click to choose:", .AutoSize = True}
            hint.SetBounds(12, 14, 130, 18)
            Controls.Add(hint)
            mSwatch.SetBounds(12, 40, 196, 28)
            mTransparent.Text = "Transparent"
            mTransparent.SetBounds(12, 74, 196, 20)
            AddHandler mTransparent.CheckedChanged, Sub(s, e) mSwatch.Enabled = Not mTransparent.Checked
            Dim ok As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            ok.SetBounds(52, 102, 75, 24)
            cancel.SetBounds(133, 102, 75, 24)
            Controls.Add(mSwatch)
            Controls.Add(mTransparent)
            Controls.Add(ok)
            Controls.Add(cancel)
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        Public Property Color As Color
            Get
                If mTransparent.Checked Then Return Color.Transparent
                Return mSwatch.Color
            End Get
            Set(value As Color)
                mTransparent.Checked = mAllowTransparency AndAlso value.A = 0 AndAlso value <> Color.Empty
                mSwatch.Color = value
            End Set
        End Property

        ''' <summary>Whether the transparent choice is offered.</summary>
        Public Shadows Property AllowTransparency As Boolean
            Get
                Return mAllowTransparency
            End Get
            Set(value As Boolean)
                mAllowTransparency = value
                mTransparent.Visible = value
                If Not value Then mTransparent.Checked = False
            End Set
        End Property
    End Class

End Namespace
