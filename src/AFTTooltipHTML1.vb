''' <summary>
''' A drop-down that hosts a WebBrowser and sizes itself to the HTML it shows.
''' </summary>
Public Class AFTTooltipHTML1
    Inherits ToolStripDropDown
    Public ctl As Control
    Private WebBrowser1 As New WebBrowser
    Sub New()
        MyBase.New()
        Me.Initialize()
    End Sub
    Public Overloads Sub ShowToolTipHTML(ByVal HTMLText As String, ByVal ctl As Control, Optional ByVal width As Integer = 300)
        ' The default position is the control's top-right corner in screen coordinates.
        Dim Loc As Point = ctl.PointToScreen(New Point(0, 0))
        Loc.X = Loc.X + ctl.Width
        ShowToolTipHTML(HTMLText, Loc, width)
    End Sub

    Public Overloads Sub ShowToolTipHTML(ByVal HTMLText As String, ByVal ctl As Control, ByVal loc As Point, ByVal width As Integer)
        ShowToolTipHTML(HTMLText, loc, width)
    End Sub

    Public Sub HideToolTipHTML()
        Me.Hide()
        WebBrowser1.Size = New Size(1000, 1000)
    End Sub
    ''' <summary>
    ''' Waits up to 2 seconds for the blank page that Browser was sent to: it loads asynchronously.
    ''' False where no document comes (no browser engine), and then nothing is shown.
    ''' </summary>
    Friend Shared Function DocumentArrived(Browser As WebBrowser) As Boolean
        Dim WaitUntil As Date = Now.AddSeconds(2)
        Do While Browser.Document Is Nothing AndAlso Now < WaitUntil
            Application.DoEvents()
        Loop
        Return Browser.Document IsNot Nothing
    End Function
    Public Overloads Sub ShowToolTipHTML(ByVal HTMLText As String, ByVal Loc As Point, Optional ByVal wdth As Integer = 300)
        ' Displays HTMLText at the screen point provided as Loc. 
        WebBrowser1.Size = New Size(wdth, 600)
        WebBrowser1.Navigate("about:blank")
        If Not AFTTooltipHTML1.DocumentArrived(WebBrowser1) Then Exit Sub
        WebBrowser1.Document.OpenNew(False)
        Dim ss As String = "<!DOCTYPE html><html lang=""en"" xmlns=""http://www.w3.org/1999/xhtml""><head><meta charset=""utf-8"" /><title></title></head><body style=""font-family: Verdana; font-size: 8pt; border-style: solid; border-width:1px; margin: 0px"" >" & HTMLText & "</body></html>"
        WebBrowser1.Document.Write(ss)
        WebBrowser1.Refresh()
        WebBrowser1.Dock = DockStyle.Fill
        WebBrowser1.Height = WebBrowser1.Document.Body.ScrollRectangle.Height + 2
        ' AutoSize is off, so the drop-down keeps this measured size.
        Me.Width = wdth
        Me.Height = WebBrowser1.Height
        ' Opens 16 pixels to the right of Loc with its bottom edge at Loc.Y; for example, Loc
        ' (500,300) and height 120 give a top-left of (516,180).
        Me.Show(New Point(Loc.X + 16, Loc.Y - Me.Height))
    End Sub

    Public Sub Initialize()
        ' Prepares the ToolStripDropDown control. Only needs to be called once when the control is created.
        Me.AutoSize = False
        WebBrowser1.ScrollBarsEnabled = False
        ' Each call adds another host item, so this runs only once per instance.
        Dim hostItem As New ToolStripControlHost(WebBrowser1)

        ' Zero margins and padding let the browser fill the drop-down exactly, so the measured
        ' height is the shown height.
        Me.Margin = Padding.Empty
        Me.Padding = Padding.Empty
        hostItem.Margin = Padding.Empty
        hostItem.Padding = Padding.Empty
        hostItem.AutoSize = False
        hostItem.Size = WebBrowser1.Size

        Me.Size = WebBrowser1.Size
        Me.Items.Add(hostItem)

    End Sub

End Class
