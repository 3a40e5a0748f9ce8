' Hosts a graph panel whose header button switches between a "Parameters" view and a "Formatting"
' flyout. The caption text of gp1 doubles as the mode flag. The click handler, ShowFormatting and
' the resize handler all read or rewrite that flag. Each switch ends with Graph.SetGraphFormChild,
' and the flyout's Hidden event repeats that call whenever the flyout closes.
Imports System.Windows.Forms
Imports C1.C1Report
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Friend Class MDIControlsGraph_UC

    Private Sub MdiControlsGraph_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Me.gp1.BackColor = Me.BackColor
        Me.TabTop.BackColor = Me.BackColor
        ' Panel and tab colours follow BackColor unconditionally, while the splitter shade comes
        ' from FORMMDI and is skipped while it is Nothing.
        If FORMMDI Is Nothing Then Exit Sub
        Me.Splitter1.BackColor = FORMMDI.MDIBackColorLight
    End Sub

    Private Sub gp1_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles gp1.CustomButtonClick
        ' The button toggles: a caption of exactly "Formatting" hides the flyout, and any other
        ' caption shows it.
        If e.Button.Properties.Tag = "Fly" Then
            If Me.gp1.Text = "Formatting" Then
                Me.ShowFormatting(False)
            Else
                Me.ShowFormatting(True)
            End If
        End If
    End Sub

    Friend Sub ShowFormatting(ByVal Show As Boolean)
        ' The width is copied on every call, so the flyout matches Dockpanel2's current width even
        ' after resizing.
        Me.FlyoutPanel1.Width = Dockpanel2.Width
        If Show = True Then

            Me.FlyoutPanel1.Options.AnchorType = Win.PopupToolWindowAnchor.Right
            Me.FlyoutPanel1.ShowPopup()
            Me.gp1.Text = "Formatting"
            Me.gp1.CustomHeaderButtons(0).Properties.Caption = "< Parameters"
            Me.gp1.CustomHeaderButtons(0).Properties.Image = My.Resources.aft16_SelectGraphData
            Me.gp1.CustomHeaderButtons(0).Properties.ToolTip = "Select Graph Parameters"
            Me.gp1.CaptionImage = My.Resources.aft16_chart_line_edit
            ' Only the show branch reinitialises the formatting form before it is displayed.
            FORMGraphFormatting.reInit()

        Else

            Me.FlyoutPanel1.Options.AnchorType = Win.PopupToolWindowAnchor.Right
            Me.FlyoutPanel1.HidePopup()
            Me.gp1.Text = "Parameters"
            Me.gp1.CustomHeaderButtons(0).Properties.Caption = "Formatting >"
            Me.gp1.CustomHeaderButtons(0).Properties.Image = My.Resources.aft16_chart_line_edit
            Me.gp1.CustomHeaderButtons(0).Properties.ToolTip = "Quick Graph Formatting"
            Me.gp1.CaptionImage = My.Resources.aft16_SelectGraphData
        End If

        ' Runs in both branches, so the graph child form is reset whichever mode is entered.
        Graph.SetGraphFormChild(FORMGraphChild)

        ' Timecount is zeroed before the timer restarts, so each toggle begins a fresh highlight
        ' cycle.
        FORMGraphFormatting.Timecount = 0
        FORMGraphFormatting.TimHighlite.Start()
    End Sub

    Private Sub MdiControlsGraph_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The flyout is positioned relative to Dockpanel2, the same panel whose width it copies.
        Me.FlyoutPanel1.OwnerControl = Me.Dockpanel2
        ' The top tab starts at a third of the control's height, for example 200 for a height of
        ' 600.
        Me.TabTop.Height = CInt(Me.Height / 3)
        SetFonts(Me)
    End Sub

    Private Sub MdiControlsGraph_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            Me.SuspendLayout()
            ' Any resize drops Formatting mode and restores the Parameters header. Errors are
            ' swallowed, and Finally always balances SuspendLayout.
            If Me.gp1.Text = "Formatting" Then
                Me.FlyoutPanel1.HidePopup(True)
                Me.FlyoutPanel1.Options.AnchorType = Win.PopupToolWindowAnchor.Right
                Me.gp1.Text = "Parameters"
                Me.gp1.CustomHeaderButtons(0).Properties.Caption = "Formatting >"
                Me.gp1.CustomHeaderButtons(0).Properties.Image = My.Resources.aft16_chart_line_edit
                Me.gp1.CustomHeaderButtons(0).Properties.ToolTip = "Quick Graph Formatting"
                Me.gp1.CaptionImage = My.Resources.aft16_SelectGraphData
            End If


        Catch ex As Exception
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    Private Sub gp1_Paint(sender As Object, e As PaintEventArgs) Handles gp1.Paint

    End Sub

    Private Sub FlyoutPanel1_Hidden(sender As Object, e As DevExpress.Utils.FlyoutPanelEventArgs) Handles FlyoutPanel1.Hidden
        ' Closing the flyout by any route, including the resize path, repeats the graph child
        ' setup.
        Graph.SetGraphFormChild(FORMGraphChild)
    End Sub

    Private Sub FlyoutPanel1_Hiding(sender As Object, e As DevExpress.Utils.FlyoutPanelEventArgs) Handles FlyoutPanel1.Hiding
    End Sub
End Class
