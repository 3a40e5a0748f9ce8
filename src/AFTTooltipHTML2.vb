''' <summary>
''' Shows HTML as an owner-drawn tooltip by rendering it in an off-screen WebBrowser and painting a
''' snapshot of it. ShowToolTipHTML writes the markup, stores the browser's measured size in WBWidth
''' and WBHeight, and remembers the control in CTRL before showing the tooltip. PopUpMe then sizes
''' the tooltip from those fields, and DrawMe paints the browser image into it, so ShowToolTipHTML
''' must run first.
''' </summary>
Public Class AFTTooltipHTML2
    Inherits ToolTip
    Public ctl As Control
    Private WebBrowser1 As New WebBrowser
    Private CTRL As Control
    Private WBWidth As Integer = 0
    Private WBHeight As Integer = 0
    Sub New()
        MyBase.New()
        Initialize()
        ' OwnerDraw makes the ToolTip raise Draw instead of painting its text, so DrawMe supplies
        ' the visible content.
        Me.OwnerDraw = True
        AddHandler Draw, AddressOf DrawMe
        AddHandler Popup, AddressOf PopUpMe
    End Sub
    Sub DrawMe(ByVal o As Object, ByVal e As DrawToolTipEventArgs)
        Using bmp As New Bitmap(WBWidth, WBHeight)

        e.DrawBackground()
        e.DrawBorder()

        WebBrowser1.DrawToBitmap(bmp, New Rectangle(0, 0, WBWidth, WBHeight)) ' are we sure that these are the correct dimensions?
        e.Graphics.DrawImage(bmp, e.Bounds.Location)
        End Using
    End Sub

    Sub PopUpMe(ByVal o As Object, ByVal e As PopupEventArgs)
        ' Popup fires before display, so the tooltip box takes the browser's measured size rather
        ' than the size of the placeholder text.
        e.ToolTipSize = New Size(WBWidth, WBHeight)
    End Sub

    Public Sub HideToolTipHTML()
        WebBrowser1.Size = New Size(1000, 1000)
        If Not CTRL Is Nothing Then Me.Hide(CTRL)
    End Sub

    Public Sub ShowToolTipHTML(ByVal HTMLText As String, ByVal ctl As Control, ByVal Loc As Point, Optional ByVal wdth As Integer = 300)
        CTRL = ctl
        WebBrowser1.Size = New Size(wdth, 600)
        WebBrowser1.Navigate("about:blank")
        ' If no document arrives within two seconds, the method exits and the tooltip is not
        ' shown.
        If Not AFTTooltipHTML1.DocumentArrived(WebBrowser1) Then Exit Sub
        WebBrowser1.Document.OpenNew(False)
        Dim ss As String = "<!DOCTYPE html><html lang=""en"" xmlns=""http://www.w3.org/1999/xhtml""><head><meta charset=""utf-8"" /><title></title></head><body style=""font-family: Verdana; font-size: 8pt; border-style: solid; border-width:1px; margin: 0px"" >" & HTMLText & "</body></html>"
        WebBrowser1.Document.Write(ss)
        WebBrowser1.Refresh()
        WebBrowser1.Dock = DockStyle.Fill
        ' The height is the rendered body's scroll height plus 2; for example, 140 becomes 142,
        ' which leaves room for the body's 1px top and bottom borders.
        WebBrowser1.Height = WebBrowser1.Document.Body.ScrollRectangle.Height + 2
        WBWidth = WebBrowser1.Width
        WBHeight = WebBrowser1.Height

        ' The non-empty placeholder text only triggers the display, because DrawMe paints over the
        ' tooltip's whole contents.
        MyBase.Show("                                             ", ctl, Loc)
    End Sub
    Public Sub Initialize()
        WebBrowser1.ScrollBarsEnabled = False
    End Sub
End Class
