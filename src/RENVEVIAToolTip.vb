''' <summary>
''' Tool tip that shows a picture for a control: SetToolTipImage gives the control an image,
''' which is drawn on the BackColor background when the tip pops up. AutoClose is how long the
''' tip stays (ms), Delay how long the pointer must rest before it appears (ms).
''' </summary>
Public Class RENVEVIAToolTip
    Inherits ToolTip

    Private Const Margin As Integer = 4
    Private ReadOnly Images As New Dictionary(Of Control, Image)

    Public Sub New()
        MyBase.New()
        Me.OwnerDraw = True
    End Sub

    Public Sub New(ByVal cont As System.ComponentModel.IContainer)
        MyBase.New(cont)
        Me.OwnerDraw = True
    End Sub

    Public Property AutoClose As Integer
        Get
            Return AutoPopDelay
        End Get
        Set(value As Integer)
            AutoPopDelay = value
        End Set
    End Property

    Public Property Delay As Integer
        Get
            Return InitialDelay
        End Get
        Set(value As Integer)
            InitialDelay = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the image as the tip of the control; Nothing removes the tip.
    ''' </summary>
    Public Sub SetToolTipImage(ByVal ctrl As Control, ByVal img As Image)
        If img Is Nothing Then
            Images.Remove(ctrl)
            SetToolTip(ctrl, Nothing)
        Else
            Images(ctrl) = img
            ' The text only makes the tip pop up; the image is drawn over it.
            SetToolTip(ctrl, " ")
        End If
    End Sub

    Private Sub RENVEVIAToolTip_Popup(sender As Object, e As PopupEventArgs) Handles Me.Popup
        Dim img As Image = Nothing
        If e.AssociatedControl IsNot Nothing AndAlso Images.TryGetValue(e.AssociatedControl, img) Then
            e.ToolTipSize = New Size(img.Width + 2 * Margin, img.Height + 2 * Margin)
        End If
    End Sub

    Private Sub RENVEVIAToolTip_Draw(sender As Object, e As DrawToolTipEventArgs) Handles Me.Draw
        Dim img As Image = Nothing
        If e.AssociatedControl IsNot Nothing AndAlso Images.TryGetValue(e.AssociatedControl, img) Then
            Using b As New SolidBrush(BackColor)
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
            e.Graphics.DrawImage(img, e.Bounds.X + Margin, e.Bounds.Y + Margin, img.Width, img.Height)
            e.DrawBorder()
        Else
            e.DrawBackground()
            e.DrawBorder()
            e.DrawText()
        End If
    End Sub

End Class
