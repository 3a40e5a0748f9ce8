''' <summary>
''' Scales the caption label's font in proportion to the control's width, relative to a baseline
''' width that GuideOriginalWidth must hold (nonzero) before any scaling happens. The baseline font
''' is the label's font captured at construction; each resize builds a new font from it and disposes
''' the previous one.
''' </summary>
Friend Class GuideUmbrella_UC

    Friend Property GuideChildren As New List(Of GuideItem_UC)

    Friend Property GuidePath As Integer

    Friend Property GuideWidthMultiplier As Integer

    Friend Property GuideOriginalFont As Font

    ''' <summary>
    ''' Holds the current scaled font, or Nothing while the label shows the original font.
    ''' </summary>
    Private _guideScaledFont As Font

    Friend Property GuideOriginalWidth As Integer

    Friend Property GuideCaption As String
        Get
            Return Me.lblCaption.Text
        End Get
        Set(value As String)
            lblCaption.Text = value
        End Set
    End Property

    Public Sub New()

        InitializeComponent()


        ' Captured after InitializeComponent, so the designer font becomes the scaling baseline.
        GuideOriginalFont = Me.lblCaption.Font

    End Sub

    Private Sub GuideUmbrella_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            If GuideOriginalFont Is Nothing Or GuideOriginalWidth = 0 Then
                Return
            Else
                Dim previousScaledFont As Font = _guideScaledFont
                If Width = GuideOriginalWidth Then
                    Me.lblCaption.Font = GuideOriginalFont
                    _guideScaledFont = Nothing
                Else
                    ' For example, a 10-point font at original width 200 and current width 300
                    ' becomes 15 points.
                    _guideScaledFont = New Font(GuideOriginalFont.Name, GuideOriginalFont.Size * Width / GuideOriginalWidth)
                    Me.lblCaption.Font = _guideScaledFont
                End If
                ' The old font is disposed only after the label has switched to another one.
                If previousScaledFont IsNot Nothing Then previousScaledFont.Dispose()

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GuideUmbrella_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodeBase.CommonControls.SetFonts(Me)
    End Sub
End Class
