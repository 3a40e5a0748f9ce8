''' <summary>
''' Lets the user resize the workspace background picture live and choose whether it keeps its
''' aspect ratio. Each text box or track bar change is clamped, written straight to
''' FORMWorkspace.BackgroundPicture, and the views are invalidated. On load, the original values are
''' kept in control Tags so Cancel can restore them, while OK simply closes and keeps the changes.
''' The Loading flag mutes the change handlers while controls are being filled. The txt_WidthEdit
''' and txt_HeightEdit flags stop the width and height handlers from triggering each other when the
''' aspect ratio is kept.
''' </summary>
Public Class BackgroundImageSettings
    Private Loading As Boolean = False
    Private Sub BackgroundImageSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Loading = True
        chk_Aspect.Checked = FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio
        txt_Height.Text = FORMWorkspace.BackgroundPicture.Height
        txt_Width.Text = FORMWorkspace.BackgroundPicture.Width
        tb_height.Value = FORMWorkspace.BackgroundPicture.Height
        tb_Width.Value = FORMWorkspace.BackgroundPicture.Width
        ' The Tags keep the values from when the dialog opened, so Cancel can put them back.
        chk_Aspect.Tag = FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio
        txt_Height.Tag = FORMWorkspace.BackgroundPicture.Height
        txt_Width.Tag = FORMWorkspace.BackgroundPicture.Width
        ' Width over height of the source image; a 1600x800 image gives 2.
        ratio = FORMWorkspace.BackgroundPicture.Img.Width / FORMWorkspace.BackgroundPicture.Img.Height

        ' The longer side is capped at MaxSize and the other side is scaled by ratio: 1600x800
        ' gives MaxWidth 100000 and MaxHeight 50000.
        If FORMWorkspace.BackgroundPicture.Img.Width > FORMWorkspace.BackgroundPicture.Img.Height Then
            MaxWidth = MaxSize
            MaxHeight = MaxWidth / ratio
        Else
            MaxHeight = MaxSize
            MaxWidth = MaxHeight * ratio
        End If
        Loading = False
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio = chk_Aspect.Tag
        FORMWorkspace.BackgroundPicture.Height = txt_Height.Tag
        FORMWorkspace.BackgroundPicture.Width = txt_Width.Tag
        Me.Close()
    End Sub

    Private Sub chk_Aspect_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Aspect.CheckedChanged
        If Loading Then Exit Sub
        FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio = chk_Aspect.Checked
        ' Re-running the width handler recomputes the height from ratio once the aspect ratio is
        ' switched on.
        txt_Width_TextChanged(Nothing, Nothing)
        FORMWorkspace.BackgroundPicture.InvalidateViews()
    End Sub
    Private Sub txt_Width_TextChanged(sender As Object, e As EventArgs) Handles txt_Width.TextChanged
        If txt_HeightEdit Then Exit Sub
        If Loading Then Exit Sub
        ' Val turns non-numeric text into 0, which is then raised to Minsize; the text box itself
        ' keeps what was typed.
        Dim NewWidth As Integer = Val(txt_Width.Text)
        If NewWidth < Minsize Then
            NewWidth = Minsize
        End If
        If NewWidth > MaxWidth Then
            NewWidth = MaxWidth
        End If
        FORMWorkspace.BackgroundPicture.Width = NewWidth
        FORMWorkspace.BackgroundPicture.InvalidateViews()
        tb_Width.Value = FORMWorkspace.BackgroundPicture.Width
        If chk_Aspect.Checked Then
            ' The flag is set before the height text is written, so the height handler exits at
            ' once instead of recomputing width. With ratio 2, width 1000 gives height 500.
            txt_WidthEdit = True
            txt_Height.Text = CInt(FORMWorkspace.BackgroundPicture.Width / ratio)
            FORMWorkspace.BackgroundPicture.Height = Val(txt_Height.Text)
            tb_height.Value = FORMWorkspace.BackgroundPicture.Height
        End If
        txt_WidthEdit = False
    End Sub

    Private Sub txt_Height_TextChanged(sender As Object, e As EventArgs) Handles txt_Height.TextChanged
        If txt_WidthEdit Then Exit Sub
        If Loading Then Exit Sub
        Dim NewValue As Integer = Val(txt_Height.Text)
        If NewValue < Minsize Then
            NewValue = Minsize
        End If
        If NewValue > MaxHeight Then
            NewValue = MaxHeight
        End If
        FORMWorkspace.BackgroundPicture.Height = NewValue
        FORMWorkspace.BackgroundPicture.InvalidateViews()
        tb_height.Value = FORMWorkspace.BackgroundPicture.Height
        If chk_Aspect.Checked Then
            ' This mirrors the width handler: with ratio 2, height 500 gives width 1000.
            txt_HeightEdit = True
            txt_Width.Text = CInt(FORMWorkspace.BackgroundPicture.Height * ratio)
            FORMWorkspace.BackgroundPicture.Width = Val(txt_Width.Text)
            tb_Width.Value = FORMWorkspace.BackgroundPicture.Width
        End If
        txt_HeightEdit = False
    End Sub

    Private Sub btn_Default_Click(sender As Object, e As EventArgs) Handles btn_Default.Click
        FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio = True
        ' Setting Checked raises CheckedChanged, which reapplies the old width; the next lines
        ' then override it with the image's own size.
        chk_Aspect.Checked = True
        FORMWorkspace.BackgroundPicture.Height = FORMWorkspace.BackgroundPicture.Img.Height
        FORMWorkspace.BackgroundPicture.Width = FORMWorkspace.BackgroundPicture.Img.Width
        FORMWorkspace.BackgroundPicture.InvalidateViews()
        ' These assignments raise the TextChanged handlers, which clamp the values and update the
        ' track bars.
        txt_Height.Text = FORMWorkspace.BackgroundPicture.Height
        txt_Width.Text = FORMWorkspace.BackgroundPicture.Width
    End Sub

    Private ratio As Single = 0
    Private MaxHeight As Integer = 0
    Private MaxWidth As Integer = 0
    Private MaxSize As Integer = 100000
    Private Minsize As Integer = 100

    Private Sub tb_Width_Scroll(sender As Object, e As ScrollEventArgs) Handles tb_Width.Scroll
        ' Only the text is set here; txt_Width_TextChanged does the clamping and resizing.
        txt_Width.Text = tb_Width.Value
    End Sub

    Private Sub tb_Width_ValueChanged(sender As Object, e As EventArgs) Handles tb_Width.ValueChanged

    End Sub

    Private Sub tb_height_Scroll(sender As Object, e As ScrollEventArgs) Handles tb_height.Scroll
        txt_Height.Text = tb_height.Value
    End Sub

    Private Sub tb_height_ValueChanged(sender As Object, e As EventArgs) Handles tb_height.ValueChanged

    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The guard flags are set by one dimension's handler while it writes the other dimension's
    ''' text box.
    ''' </summary>
    Private txt_WidthEdit As Boolean = False
    Private txt_HeightEdit As Boolean = False
 

End Class
