' Selection tool that hands each click on to GoToolSelecting, except when Control or Shift is
' held; then the click returns before any selection change is made.
Option Strict Off

Imports Northwoods.Go
Imports System.Drawing.Drawing2D
Imports NorthWoods.Go.Tool

<Serializable()> Public Class AFTSelectingTool
    Inherits GoToolSelecting
    Public Sub New(ByVal v As GoView)
        MyBase.New(v)


    End Sub

    Public Overrides Sub Start()
        MyBase.Start()
    End Sub

    Public Overrides Sub [Stop]()
        MyBase.Stop()
    End Sub


    Public Overrides Sub DoSelect(ByVal evt As GoInputEventArgs)
        Dim obj As GoObject = MyBase.View.PickObject(True, False, evt.DocPoint, True)

        If evt.Control = True Or evt.Shift = True Then Exit Sub
        MyBase.DoSelect(evt)


    End Sub


End Class
