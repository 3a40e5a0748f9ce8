Imports Northwoods.Go

''' <summary>
''' Drawing part of a parent shape. It reports itself as never selectable, whatever was set, and
''' hands clicks and selection to Parent.
''' </summary>
Class AFTView_Drawing
    Inherits GoDrawing

    Public Sub New()
    End Sub
    Public Overrides Property Selectable As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            MyBase.Selectable = value
        End Set
    End Property
    ''' <summary>
    ''' If the shape is clicked, select parent also
    ''' </summary>
    ''' <param name="evt"></param>
    ''' <param name="view"></param>
    ''' <returns></returns>
    Public Overrides Function OnSingleClick(ByVal evt As GoInputEventArgs, ByVal view As GoView) As Boolean
        ' Swaps this part for its parent in the view's selection before the base click handling.
        view.Selection.Remove(Me)
        view.Selection.Add(Parent)
        Return MyBase.OnSingleClick(evt, view)
    End Function
    ''' <summary>
    ''' If the shape gets selected, select the parent shape object instead.
    ''' </summary>
    Public Overrides Sub OnGotSelection(ByVal sel As GoSelection)
        ' Uses View rather than sel, so the swap happens in the view's own selection.
        View.Selection.Remove(Me)
        View.Selection.Add(Parent)
        MyBase.OnGotSelection(sel)
    End Sub
End Class
