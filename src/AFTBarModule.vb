' Helpers for DevExpress bars. Enable state goes through the bar's control, which may not exist
' yet. AddToolBar fixes a bar into a standalone dock control.
Imports DevExpress

Module AFTBarModule

  Friend Sub AFTBarEnable(tb As XtraBars.Bar, enabled As Boolean)
    Dim c = tb.GetBarControl
    ' With no bar control yet, enabling is skipped and AFTBarEnabled reports False.
    If c Is Nothing Then Exit Sub
    c.Enabled = enabled
  End Sub

  Friend Function AFTBarEnabled(tb As XtraBars.Bar) As Boolean
    Dim c = tb.GetBarControl
    If c Is Nothing Then Return False
    Return c.Enabled
  End Function

  Friend Sub AddToolBar(barDockControlTop As XtraBars.StandaloneBarDockControl, toolbar As XtraBars.Bar)

    toolbar.CanDockStyle = XtraBars.BarCanDockStyle.Standalone
    toolbar.StandaloneBarDockControl = barDockControlTop
    toolbar.Visible = True
    barDockControlTop.Height = 30
  End Sub

End Module
