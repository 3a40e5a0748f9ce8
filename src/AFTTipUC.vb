' Builds the tip's body as a user control with a bold title, a short description and one
' collapsible section per data entry, all docked to the top. Each section sizes itself when
' collapsed or expanded and raises ExpandChanging. The body handles that by raising its own
' ExpandChanging and then setting its height from GetHeight, the sum of its children's heights
' plus the padding. The constructor's call order matters because docking stacks controls by
' z-order: the title is added last so it sits at the top, then comes the short description, then
' the sections in data order.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports System.Drawing.Text
Public Class AFTTipUC
    Inherits UserControl

    Private TitleLabel As LabelControl
    Private ShortDescription As LabelControl
    Friend Expanders As List(Of AFTTipExpand)
    Friend Data As AFTTipData
    ''' <summary>
    ''' Raised before the body's height is updated, so a handler reading Height still sees the old
    ''' value while GetHeight gives the new one.
    ''' </summary>
    Public Event ExpandChanging()
    Private Pad As Integer
    Public Sub New(Data As AFTTipData, Optional Width As Integer = 250, Optional Pad As Integer = 5)
        Me.Data = Data
        Me.Pad = Pad
        SetExpanders()
        SetShortDescription()
        SetTitle()
        SetVisualStyle()
        ExpanderChange()
        ' Width is applied only after the children are built, so SetExpanders passes the control's
        ' width as it stood before this assignment.
        Me.Width = Width
    End Sub

    Friend Function GetHeight() As Integer
        Dim ExpandHeight As Integer
        For Each expander As AFTTipExpand In Expanders
            ExpandHeight += expander.Height
        Next
        ' Example with Pad 5: a title of 13, a short description of 23 and two collapsed sections
        ' of 25 each give 13 + 23 + 50 + 5 = 91.
        Return Me.TitleLabel.Height + Me.ShortDescription.Height + ExpandHeight + Pad
    End Function

    Friend Sub CollapseAll()
        For Each expander As AFTTipExpand In Expanders
            expander.Collapse()
        Next
    End Sub
    Private Sub SetExpanders()
        Expanders = New List(Of AFTTipExpand)
        For Each exp As AFTTipData.AFTTipExpandData In Data.Expands
            ' VB string comparison treats Nothing as equal to "", so entries whose Hint is Nothing
            ' or empty get no section.
            If exp.Hint = "" Then Continue For
            Dim AFTExpand As New AFTTipExpand(exp, Me.Width, Pad)
            AFTExpand.SetDescription(exp.Description)
            AddHandler AFTExpand.ExpandChanging, AddressOf ExpanderChange
            Expanders.Add(AFTExpand)
            Me.Controls.Add(AFTExpand)
            ' BringToFront puts each new section ahead of the earlier ones in z-order, so it docks
            ' after them and appears below them.
            AFTExpand.BringToFront()
        Next
    End Sub

    Private Sub SetTitle()
        Me.TitleLabel = New LabelControl
        TitleLabel.Text = Data.Title
        TitleLabel.AllowHtmlString = True
        TitleLabel.Appearance.Font = New Drawing.Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold)
        TitleLabel.Dock = DockStyle.Top
        Me.Controls.Add(TitleLabel)
    End Sub

    Private Sub SetShortDescription()
        ShortDescription = New LabelControl
        ShortDescription.Text = Data.ShortDescription
        ShortDescription.AllowHtmlString = True
        ShortDescription.Appearance.Font = New Drawing.Font("Microsoft Sans Serif", 8.25F)
        ShortDescription.Dock = DockStyle.Top
        ' The padding keeps Pad pixels above and below the text, and vertical auto-size lets the
        ' label grow taller as its text wraps.
        ShortDescription.Padding = New Padding(0, Pad, 0, Pad)
        ShortDescription.AutoSizeMode = LabelAutoSizeMode.Vertical
        Me.Controls.Add(ShortDescription)
    End Sub

    Private Sub ExpanderChange()
        RaiseEvent ExpandChanging()
        Me.Height = GetHeight()
    End Sub

    Private Sub SetVisualStyle()
        Me.Padding = New Padding(Pad)
    End Sub

    ''' <summary>
    ''' One collapsible section: a 20-pixel clickable header that shows the hint with an arrow,
    ''' above a description label that is visible only when expanded.
    ''' </summary>
    Friend Class AFTTipExpand
        Inherits UserControl

        Private Expanded As Boolean
        Private WithEvents ExpandClicker As LabelControl
        Private WithEvents DescriptionLabel As LabelControl
        Private ExpandData As AFTTipData.AFTTipExpandData
        Private Pad As Integer
        Public Event ExpandChanging()
        Friend Sub New(ExpandData As AFTTipData.AFTTipExpandData, Width As Integer, Pad As Integer)
            Me.ExpandData = ExpandData
            Me.Expanded = False
            Me.Pad = Pad
            DescriptionLabel = New LabelControl()
            DescriptionLabel.Dock = DockStyle.Top
            DescriptionLabel.Hide()
            DescriptionLabel.AutoSizeMode = LabelAutoSizeMode.Vertical
            DescriptionLabel.Padding = New Padding(Me.Pad)
            DescriptionLabel.AllowHtmlString = True
            DescriptionLabel.Appearance.Options.UseTextOptions = True
            DescriptionLabel.Appearance.TextOptions.VAlignment = VertAlignment.Top
            DescriptionLabel.ImageAlignToText = ImageAlignToText.LeftTop
            DescriptionLabel.ImageOptions.Alignment = ContentAlignment.TopLeft
            If Not Me.ExpandData.Image Is Nothing Then DescriptionLabel.ImageOptions.Image = Me.ExpandData.Image
            DescriptionLabel.BackColor = Drawing.SystemColors.ControlLight
            ExpandClicker = New LabelControl
            ExpandClicker.Text = Me.ExpandData.Hint
            ExpandClicker.Appearance.Options.UseTextOptions = True
            ExpandClicker.Appearance.TextOptions.HAlignment = HorzAlignment.Default
            ExpandClicker.Appearance.TextOptions.VAlignment = VertAlignment.Center
            ExpandClicker.Appearance.BackColor = Drawing.Color.LightGray
            ExpandClicker.AppearanceHovered.BackColor = Drawing.Color.Gray
            ExpandClicker.AppearancePressed.BackColor = Drawing.Color.DarkGray
            ExpandClicker.AutoSizeMode = LabelAutoSizeMode.None
            ExpandClicker.Dock = DockStyle.Top
            ExpandClicker.AllowHtmlString = True
            ExpandClicker.Height = 20

            Me.Dock = DockStyle.Top
            ' DescriptionLabel is added first and ExpandClicker last, so the header docks first at
            ' the top and the description sits beneath it.
            Me.Controls.Add(DescriptionLabel)
            Me.Controls.Add(ExpandClicker)
            Me.Width = Width
            DescriptionLabel.Text = ""
            ' Starts collapsed; ExpandChanging fires here before SetExpanders has attached any
            ' handler.
            Collapse()
        End Sub
        Friend Sub SetDescription(Description As String)
            Me.DescriptionLabel.Text = Description
        End Sub

        Friend Sub ExpandClicked() Handles ExpandClicker.Click
            If Me.Expanded Then
                Collapse()
            Else
                Expand()
            End If
        End Sub
        Friend Sub Expand()
            ExpandClicker.ImageOptions.Image = My.Resources.arrow_down
            Me.ExpandClicker.ImageAlignToText = ImageAlignToText.LeftCenter
            ' Setting the label's width first lets its vertical auto-size compute the wrapped
            ' height used below; with Pad 5 and a 48-pixel description, the section becomes 20 +
            ' 48 + 5 = 73.
            DescriptionLabel.Width = Me.Width
            Me.Height = ExpandClicker.Height + DescriptionLabel.Height + Pad
            ' Raised after the height change, so the parent's GetHeight already counts the new
            ' section height.
            RaiseEvent ExpandChanging()
            Me.DescriptionLabel.Show()
            Me.Expanded = True
        End Sub

        Friend Sub Collapse()

            ExpandClicker.ImageOptions.Image = My.Resources.arrow_right
            ExpandClicker.ImageAlignToText = ImageAlignToText.LeftCenter
            ' The collapsed height is the header plus Pad, which is 25 with the default Pad of 5.
            Me.Height = ExpandClicker.Height + Pad
            RaiseEvent ExpandChanging()
            Me.DescriptionLabel.Hide()
            Me.Expanded = False
        End Sub

        Private Sub LinkClick(sender As Object, e As HyperlinkClickEventArgs) Handles DescriptionLabel.HyperlinkClick
            ' Process.Start hands the clicked link to the shell, which opens it with the
            ' associated program.
            Process.Start(e.Link)
        End Sub
    End Class

End Class
