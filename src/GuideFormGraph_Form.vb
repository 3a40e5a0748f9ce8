''' <summary>
''' Graph guide: a borderless window beside the graph tab that walks the user through making a
''' graph, with numbered direction bubbles pointing at the controls involved. It fades in and
''' out and hides whenever another command or window takes over.
''' </summary>
Friend Class GuideFormGraph_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Largest number of direction bubbles one guide step shows.
    ''' </summary>
    Private Const MaxBubbles As Integer = 20
    Private Const FadeStep As Double = 0.1

    Friend WithEvents GuideLevel As GuideLevel_UC
    Friend WithEvents TIM_Fade As Timer

    ''' <summary>
    ''' Set by callers while the guide is being shown, so focus changes it causes are ignored.
    ''' </summary>
    Friend loading As Boolean = False
    ''' <summary>
    ''' True while DeactivateGuide runs.
    ''' </summary>
    Friend DeActivating As Boolean = False

    Private Bubbles(MaxBubbles) As GuideDirectionBubble_Form
    Private FadingIn As Boolean
    Private GuideLoaded As Boolean = False

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.GuideLevel = New GuideLevel_UC()
        Me.TIM_Fade = New Timer()
        Me.SuspendLayout()
        Me.GuideLevel.Dock = DockStyle.Fill
        Me.GuideLevel.Name = "GuideLevel"
        Me.TIM_Fade.Interval = 20
        Me.ClientSize = New Size(260, 420)
        Me.Controls.Add(Me.GuideLevel)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.Name = "GuideFormGraph_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "Graph Guide"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Builds the guide steps once.
    ''' </summary>
    Friend Sub LoadGuide()
        If GuideLoaded Then Exit Sub
        GuideLoaded = True
        With GuideLevel
            .GuideClear()
            Dim umbrella As GuideUmbrella_UC = .AddUmbrella(1, "Make a Graph", 1)
            .AddGuideItem("GraphGuide_Data", 1, "Choose the Data", umbrella, Nothing, Nothing,
                          "Pick the graph type, the pipes or junctions and the parameters in the Graph Control panel.")
            .AddGuideItem("GraphGuide_Generate", 1, "Generate", umbrella, Nothing, Nothing,
                          "Click Generate to draw the graph from the chosen data.")
            .AddGuideItem("GraphGuide_Format", 1, "Format", umbrella, Nothing, Nothing,
                          "Change titles, axes, fonts and series styles in the formatting panel.")
            .AddGuideItem("GraphGuide_Save", 1, "Save to the Graph List", umbrella, Nothing, Nothing,
                          "Keep the graph in the Graph List so it can be regenerated after the next run.")
            .Initialize()
            .ShowPathStart(New Integer() {1})
        End With
    End Sub

    ''' <summary>
    ''' Bubble of the given number, made on first use.
    ''' </summary>
    Friend ReadOnly Property DirectionBubbles(ByVal index As Integer) As GuideDirectionBubble_Form
        Get
            If Bubbles(index) Is Nothing OrElse Bubbles(index).IsDisposed Then Bubbles(index) = New GuideDirectionBubble_Form
            Return Bubbles(index)
        End Get
    End Property

    Friend Sub HideTooltips()
        For Each b As GuideDirectionBubble_Form In Bubbles
            If b IsNot Nothing AndAlso Not b.IsDisposed AndAlso b.Visible Then b.Hide()
        Next
    End Sub

    ''' <summary>
    ''' Fades the guide in with its top right corner at the given screen point.
    ''' </summary>
    Friend Sub ShowAndAnimate(ByVal point As Point)
        LoadGuide()
        Me.Location = New Point(point.X - Me.Width, point.Y)
        FadingIn = True
        If Not Visible Then
            Opacity = 0
            Show(FORMMDI)
        End If
        TIM_Fade.Start()
    End Sub

    ''' <summary>
    ''' Hides the bubbles and fades the guide out.
    ''' </summary>
    Friend Sub HideAndAnimate()
        HideTooltips()
        If Not Visible Then Exit Sub
        FadingIn = False
        TIM_Fade.Start()
    End Sub

    ''' <summary>
    ''' Keeps the guide at the right edge of the graph tab after the graph moved or resized.
    ''' </summary>
    Friend Sub MoveForm()
        If FORMGraph Is Nothing OrElse FORMGraph.docGraphTiler Is Nothing Then Exit Sub
        Dim tiler As GraphTiler_UC = FORMGraph.docGraphTiler
        Dim point As Point = tiler.PointToScreen(New Point(tiler.Width, tiler.Top))
        Me.Location = New Point(point.X - Me.Width, point.Y)
    End Sub

    ''' <summary>
    ''' Closes the guide and releases the graph's guide button.
    ''' </summary>
    Friend Sub DeactivateGuide()
        If DeActivating Then Exit Sub
        DeActivating = True
        Try
            HideAndAnimate()
            If FORMGraph IsNot Nothing Then
                FORMGraph.tb_gr_GraphGuide.Checked = False
                FORMGraph.tb_gr_GraphGuide.Pressed = False
            End If
        Finally
            DeActivating = False
        End Try
    End Sub

    Private Sub TIM_Fade_Tick(sender As Object, e As EventArgs) Handles TIM_Fade.Tick
        If FadingIn Then
            Opacity = Math.Min(1.0, Opacity + FadeStep)
            If Opacity >= 1.0 Then TIM_Fade.Stop()
        Else
            Opacity = Math.Max(0.0, Opacity - FadeStep)
            If Opacity <= 0.0 Then
                TIM_Fade.Stop()
                Hide()
            End If
        End If
    End Sub

End Class
