' Stand-in for Northwoods GoDiagram (Northwoods.Go): the mouse tools of a GoView (manager, selecting, rubber-banding,
' dragging, resizing, relinking).

Namespace Northwoods.Go

    ''' <summary>A mode of mouse handling in a view; the view passes its mouse input to its current Tool.</summary>
    <Serializable()> Public Class GoTool
        <NonSerialized()> Private ReadOnly mView As GoView

        Public Sub New(view As GoView)
            mView = view
        End Sub

        Public ReadOnly Property View As GoView
            Get
                Return mView
            End Get
        End Property

        Public ReadOnly Property Selection As GoSelection
            Get
                Return If(mView Is Nothing, Nothing, mView.Selection)
            End Get
        End Property

        Public ReadOnly Property LastInput As GoInputEventArgs
            Get
                Return If(mView Is Nothing, Nothing, mView.LastInput)
            End Get
        End Property

        Public ReadOnly Property FirstInput As GoInputEventArgs
            Get
                Return If(mView Is Nothing, Nothing, mView.FirstInput)
            End Get
        End Property

        Public Property CurrentObject As GoObject

        Public Overridable Function CanStart() As Boolean
            Return True
        End Function

        Public Overridable Sub Start()
        End Sub

        Public Overridable Sub [Stop]()
        End Sub

        Public Overridable Sub DoMouseDown()
        End Sub

        Public Overridable Sub DoMouseMove()
        End Sub

        Public Overridable Sub DoMouseUp()
        End Sub

        Public Overridable Sub DoCancelMouse()
            StopTool()
        End Sub

        ''' <summary>Hands the view back to its default tool.</summary>
        Public Sub StopTool()
            If mView IsNot Nothing AndAlso mView.Tool Is Me Then mView.Tool = Nothing
        End Sub

        ''' <summary>Selects what was clicked: Control toggles, Shift adds, a plain click selects only it (or clears on the background).</summary>
        Public Overridable Sub DoSelect(evt As GoInputEventArgs)
            If mView Is Nothing OrElse Not mView.AllowSelect Then Return
            Dim obj As GoObject = mView.PickObject(True, False, evt.DocPoint, True)
            mView.RaiseSelectionStarting()
            If evt.Control Then
                If obj IsNot Nothing Then Selection.Toggle(obj)
            ElseIf evt.Shift Then
                If obj IsNot Nothing Then Selection.Add(obj)
            ElseIf obj Is Nothing Then
                Selection.Clear()
            ElseIf evt.Buttons = MouseButtons.Right AndAlso mView.ContextClickSingleSelection = False AndAlso Selection.Contains(obj) Then
                ' A right click on a selected object keeps the whole selection.
            ElseIf Not Selection.Contains(obj) OrElse Selection.Count > 1 Then
                Selection.Select(obj)
            End If
            mView.RaiseSelectionFinished()
        End Sub

        ''' <summary>Passes a click on to the view: context click, double click or single click.</summary>
        Public Overridable Function DoClick(evt As GoInputEventArgs) As Boolean
            If mView Is Nothing Then Return False
            If evt.Buttons = MouseButtons.Right Then Return mView.DoContextClick(evt)
            If evt.DoubleClick Then Return mView.DoDoubleClick(evt)
            Return mView.DoSingleClick(evt)
        End Function

        Protected Shared Function Distance(a As Point, b As Point) As Double
            Return Math.Sqrt(CDbl(a.X - b.X) * (a.X - b.X) + CDbl(a.Y - b.Y) * (a.Y - b.Y))
        End Function
    End Class

    ''' <summary>The view's default tool: starts the mouse-down, mouse-move and mouse-up tools as a gesture develops.</summary>
    Public Class GoToolManager
        Inherits GoTool

        Private ReadOnly mDownTools As New List(Of GoTool)
        Private ReadOnly mMoveTools As New List(Of GoTool)
        Private ReadOnly mUpTools As New List(Of GoTool)
        Private mPressed As Boolean

        Public Sub New(view As GoView)
            MyBase.New(view)
            mDownTools.Add(New GoToolRelinking(view))
            mDownTools.Add(New GoToolResizing(view))
            mMoveTools.Add(New GoToolDragging(view))
            mMoveTools.Add(New GoToolRubberBanding(view))
            mUpTools.Add(New GoToolSelecting(view))
        End Sub

        Friend Function Find(tooltype As Type) As GoTool
            For Each l As List(Of GoTool) In {mDownTools, mMoveTools, mUpTools}
                For Each t As GoTool In l
                    If tooltype.IsInstanceOfType(t) Then Return t
                Next
            Next
            Return Nothing
        End Function

        Friend Function Replace(tooltype As Type, newtool As GoTool) As GoTool
            For Each l As List(Of GoTool) In {mDownTools, mMoveTools, mUpTools}
                For i As Integer = 0 To l.Count - 1
                    If tooltype.IsInstanceOfType(l(i)) Then
                        Dim old As GoTool = l(i)
                        If newtool Is Nothing Then l.RemoveAt(i) Else l(i) = newtool
                        Return old
                    End If
                Next
            Next
            If newtool IsNot Nothing Then mUpTools.Add(newtool)
            Return Nothing
        End Function

        Private Function TryStart(tools As List(Of GoTool)) As GoTool
            For Each t As GoTool In tools.ToArray()
                If t.CanStart() Then
                    View.Tool = t
                    Return t
                End If
            Next
            Return Nothing
        End Function

        Private mContextPress As Boolean

        Public Overrides Sub DoMouseDown()
            mPressed = True
            mContextPress = (LastInput.Buttons = MouseButtons.Right)
            If mContextPress Then
                ' A right press selects what it is on, so the context menu acts on it.
                DoSelect(LastInput)
                Return
            End If
            Dim t As GoTool = TryStart(mDownTools)
            If t IsNot Nothing Then t.DoMouseDown()
        End Sub

        Public Overrides Sub DoMouseMove()
            If Not mPressed OrElse mContextPress OrElse LastInput.Buttons = MouseButtons.None Then Return
            Dim ds As Size = SystemInformation.DragSize
            If Math.Abs(LastInput.ViewPoint.X - FirstInput.ViewPoint.X) < ds.Width AndAlso Math.Abs(LastInput.ViewPoint.Y - FirstInput.ViewPoint.Y) < ds.Height Then Return
            Dim t As GoTool = TryStart(mMoveTools)
            If t IsNot Nothing Then t.DoMouseMove()
        End Sub

        Public Overrides Sub DoMouseUp()
            mPressed = False
            If mContextPress Then
                mContextPress = False
                DoClick(LastInput)
                Return
            End If
            Dim t As GoTool = TryStart(mUpTools)
            If t IsNot Nothing Then t.DoMouseUp()
        End Sub
    End Class

    ''' <summary>Selects on mouse up, then reports the click.</summary>
    <Serializable()> Public Class GoToolSelecting
        Inherits GoTool
        Public Sub New(view As GoView)
            MyBase.New(view)
        End Sub
        Public Overrides Sub DoMouseUp()
            DoSelect(LastInput)
            DoClick(LastInput)
            StopTool()
        End Sub
    End Class

    ''' <summary>Drags a box over the background and selects what it encloses.</summary>
    <Serializable()> Public Class GoToolRubberBanding
        Inherits GoTool
        Private mBox As Rectangle
        Private mActive As Boolean

        Public Sub New(view As GoView)
            MyBase.New(view)
        End Sub

        Public ReadOnly Property Box As Rectangle
            Get
                Return mBox
            End Get
        End Property

        Public Overrides Function CanStart() As Boolean
            If Not View.AllowSelect Then Return False
            If FirstInput.Buttons <> MouseButtons.Left Then Return False
            Return View.PickObject(True, False, FirstInput.DocPoint, True) Is Nothing
        End Function

        Public Overrides Sub Start()
            mActive = True
            mBox = New Rectangle(FirstInput.ViewPoint, Size.Empty)
        End Sub

        Public Overrides Sub [Stop]()
            If mActive Then View.DrawXorBox(mBox, False)
            mActive = False
        End Sub

        Public Overridable Function ComputeRubberBandBox() As Rectangle
            Dim a As Point = FirstInput.ViewPoint, b As Point = LastInput.ViewPoint
            Return New Rectangle(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Abs(a.X - b.X), Math.Abs(a.Y - b.Y))
        End Function

        Public Overrides Sub DoMouseMove()
            mBox = ComputeRubberBandBox()
            View.DrawXorBox(mBox, True)
        End Sub

        Public Overrides Sub DoMouseUp()
            mBox = ComputeRubberBandBox()
            View.DrawXorBox(mBox, False)
            mActive = False
            If mBox.Width >= 2 OrElse mBox.Height >= 2 Then
                DoRubberBand(mBox)
            Else
                DoSelect(LastInput)
                DoClick(LastInput)
            End If
            StopTool()
        End Sub

        ''' <summary>Selects the objects inside a view rectangle.</summary>
        Public Overridable Sub DoRubberBand(box As Rectangle)
            View.RaiseSelectionStarting()
            View.SelectInRectangle(View.ConvertViewToDoc(box))
            View.RaiseSelectionFinished()
        End Sub
    End Class

    ''' <summary>Moves the selection with the mouse.</summary>
    <Serializable()> Public Class GoToolDragging
        Inherits GoTool
        Private mLastPoint As PointF
        Private mTotal As SizeF
        Private mActive As Boolean

        Public Sub New(view As GoView)
            MyBase.New(view)
        End Sub

        Public Overrides Function CanStart() As Boolean
            If Not View.AllowMove OrElse FirstInput.Buttons <> MouseButtons.Left Then Return False
            Dim obj As GoObject = View.PickObject(True, False, FirstInput.DocPoint, True)
            If obj Is Nothing Then Return False
            Return View.CollectMovable(New GoObject() {obj}).Count > 0
        End Function

        ''' <summary>
        ''' The drag always moves the selection in place, whatever the Control key or
        ''' View.DragsRealtime says; in GoDiagram a Control-drag copies the selection when copying
        ''' is allowed.
        ''' </summary>
        Public Overrides Sub Start()
            Dim obj As GoObject = View.PickObject(True, False, FirstInput.DocPoint, True)
            CurrentObject = obj
            If obj IsNot Nothing AndAlso Not Selection.Contains(obj) AndAlso View.AllowSelect Then
                View.RaiseSelectionStarting()
                If FirstInput.Control OrElse FirstInput.Shift Then Selection.Add(obj) Else Selection.Select(obj)
                View.RaiseSelectionFinished()
            End If
            View.StartTransaction()
            mActive = True
            mLastPoint = FirstInput.DocPoint
            mTotal = SizeF.Empty
        End Sub

        Public Overrides Sub [Stop]()
            If mActive Then
                mActive = False
                View.AbortTransaction()
            End If
        End Sub

        Public Overrides Sub DoMouseMove()
            If Not mActive Then Return
            Dim p As PointF = LastInput.DocPoint
            Dim off As New SizeF(p.X - mLastPoint.X, p.Y - mLastPoint.Y)
            If off.Width = 0 AndAlso off.Height = 0 Then Return
            View.MoveSelection(Selection, off, True)
            mTotal = New SizeF(mTotal.Width + off.Width, mTotal.Height + off.Height)
            mLastPoint = p
        End Sub

        Public Overrides Sub DoMouseUp()
            If Not mActive Then
                StopTool()
                Return
            End If
            DoMouseMove()
            If View.GridSnapDrag = GoViewSnapStyle.After AndAlso View.Grid IsNot Nothing Then
                Dim moved As List(Of GoObject) = View.CollectMovable(Selection)
                Dim lead As GoObject = moved.FirstOrDefault(Function(o) Not TypeOf o Is IGoLink)
                If lead Is Nothing Then lead = moved.FirstOrDefault()
                If lead IsNot Nothing AndAlso View.Grid.CanSnapPoint(lead.Location, lead, View) Then
                    Dim loc As PointF = lead.Location
                    Dim sp As PointF = View.Grid.SnapPoint(loc, lead, View)
                    If sp <> loc Then View.MoveSelection(Selection, New SizeF(sp.X - loc.X, sp.Y - loc.Y), False)
                End If
            End If
            For Each o As GoObject In Selection.CopyArray()
                o.OnSelectionDropped(New GoObjectEventArgs(o, LastInput), View)
            Next
            mActive = False
            If mTotal.Width <> 0 OrElse mTotal.Height <> 0 Then
                View.FinishTransaction("Move Selection")
                View.RaiseSelectionMoved()
            Else
                View.AbortTransaction()
            End If
            StopTool()
        End Sub

        Public Overrides Sub DoCancelMouse()
            If mActive AndAlso (mTotal.Width <> 0 OrElse mTotal.Height <> 0) Then View.MoveSelection(Selection, New SizeF(-mTotal.Width, -mTotal.Height), False)
            mTotal = SizeF.Empty
            StopTool()
        End Sub
    End Class

    ''' <summary>Resizes (or reshapes) an object by one of its selection handles.</summary>
    <Serializable()> Public Class GoToolResizing
        Inherits GoTool
        Private mHandle As IGoHandle
        Private mOrigRect As RectangleF
        Private mActive As Boolean

        Public Sub New(view As GoView)
            MyBase.New(view)
        End Sub

        Public Overrides Function CanStart() As Boolean
            If Not View.AllowResize OrElse FirstInput.Buttons <> MouseButtons.Left Then Return False
            Dim h As IGoHandle = View.PickHandle(FirstInput.DocPoint)
            Return h IsNot Nothing AndAlso h.HandleID <> GoObject.NoSpot AndAlso h.HandledObject IsNot Nothing AndAlso h.HandledObject.CanResize()
        End Function

        Private Shared ReadOnly MinSize As New SizeF(1, 1)
        Private Shared ReadOnly MaxSize As New SizeF(1.0E+9F, 1.0E+9F)

        Public Overrides Sub Start()
            mHandle = View.PickHandle(FirstInput.DocPoint)
            If mHandle Is Nothing Then
                StopTool()
                Return
            End If
            CurrentObject = mHandle.HandledObject
            mOrigRect = CurrentObject.Bounds
            View.StartTransaction()
            mActive = True
            CurrentObject.DoResize(View, mOrigRect, Snap(FirstInput.DocPoint), mHandle.HandleID, GoInputState.Start, MinSize, MaxSize)
        End Sub

        Private Function Snap(p As PointF) As PointF
            If View.GridSnapResize <> GoViewSnapStyle.None AndAlso View.Grid IsNot Nothing AndAlso View.Grid.CanSnapPoint(p, CurrentObject, View) Then Return View.Grid.SnapPoint(p, CurrentObject, View)
            Return p
        End Function

        Public Overrides Sub [Stop]()
            If mActive Then
                mActive = False
                View.AbortTransaction()
            End If
        End Sub

        Public Overrides Sub DoMouseMove()
            If Not mActive Then Return
            CurrentObject.DoResize(View, mOrigRect, Snap(LastInput.DocPoint), mHandle.HandleID, GoInputState.[Continue], MinSize, MaxSize)
        End Sub

        Public Overrides Sub DoMouseUp()
            If mActive Then
                CurrentObject.DoResize(View, mOrigRect, Snap(LastInput.DocPoint), mHandle.HandleID, GoInputState.Finish, MinSize, MaxSize)
                mActive = False
                View.FinishTransaction("Resize")
                Dim sel As GoObject = If(mHandle.SelectedObject, CurrentObject)
                If Selection.Contains(sel) Then
                    sel.OnLostSelection(Selection)
                    sel.OnGotSelection(Selection)
                End If
                View.RaiseObjectResized(sel)
            End If
            StopTool()
        End Sub

        Public Overrides Sub DoCancelMouse()
            If mActive Then CurrentObject.DoResize(View, mOrigRect, LastInput.DocPoint, mHandle.HandleID, GoInputState.Cancel, MinSize, MaxSize)
            StopTool()
        End Sub
    End Class

    ''' <summary>Drags an end of a link to another port.</summary>
    <Serializable()> Public Class GoToolRelinking
        Inherits GoTool
        Private mLink As GoLink
        Private mFromEnd As Boolean
        Private mTemp As GoStroke

        Public Sub New(view As GoView)
            MyBase.New(view)
        End Sub

        Public Overrides Function CanStart() As Boolean
            If Not View.AllowLink OrElse FirstInput.Buttons <> MouseButtons.Left Then Return False
            Dim h As IGoHandle = View.PickHandle(FirstInput.DocPoint)
            If h Is Nothing Then Return False
            If h.HandleID <> GoStroke.RelinkableFromHandle AndAlso h.HandleID <> GoStroke.RelinkableToHandle Then Return False
            Return TypeOf h.HandledObject Is GoLink
        End Function

        Public Overrides Sub Start()
            Dim h As IGoHandle = View.PickHandle(FirstInput.DocPoint)
            If h Is Nothing Then
                StopTool()
                Return
            End If
            mLink = CType(h.HandledObject, GoLink)
            mFromEnd = (h.HandleID = GoStroke.RelinkableFromHandle)
            CurrentObject = mLink
            mTemp = New GoStroke()
            mTemp.Pen = New Pen(View.PrimarySelectionColor, 1)
            mTemp.Selectable = False
            Dim fixedEnd As PointF = If(mFromEnd, mLink.GetPoint(mLink.PointsCount - 1), mLink.GetPoint(0))
            mTemp.SetPoints(New PointF() {fixedEnd, FirstInput.DocPoint})
            View.DefaultLayer.Add(mTemp)
            View.StartTransaction()
        End Sub

        Public Overrides Sub [Stop]()
            If mTemp IsNot Nothing Then
                mTemp.Remove()
                mTemp = Nothing
                View.AbortTransaction()
            End If
        End Sub

        Public Overrides Sub DoMouseMove()
            If mTemp IsNot Nothing Then mTemp.SetPoint(1, LastInput.DocPoint)
        End Sub

        ''' <summary>The port under p (a port, or the port of a basic node), if any.</summary>
        Protected Overridable Function PickPort(p As PointF) As IGoPort
            Dim obj As GoObject = View.PickObject(True, False, p, False)
            While obj IsNot Nothing
                If TypeOf obj Is IGoPort AndAlso Not TypeOf obj Is IGoLink Then Return CType(obj, IGoPort)
                If TypeOf obj Is GoBasicNode Then Return CType(obj, GoBasicNode).Port
                obj = obj.Parent
            End While
            Return Nothing
        End Function

        Public Overrides Sub DoMouseUp()
            If mTemp Is Nothing Then
                StopTool()
                Return
            End If
            mTemp.Remove()
            mTemp = Nothing
            ' Only a port right under the pointer counts here; GoDiagram's relinking also finds
            ' the nearest port within View.PortGravity.
            Dim port As IGoPort = PickPort(LastInput.DocPoint)
            Dim ok As Boolean = port IsNot Nothing
            If ok Then
                Dim other As IGoPort = If(mFromEnd, mLink.ToPort, mLink.FromPort)
                Dim gp As GoPort = TryCast(port, GoPort)
                ' Only two drops are refused here: a self-link onto a port that does not allow
                ' one, and a drop on the link's other port. GoDiagram's relinking also asks the
                ' ports whether the new link is valid.
                If other IsNot Nothing AndAlso gp IsNot Nothing AndAlso Not gp.IsValidSelfNode AndAlso other.Node Is port.Node Then ok = False
                If port Is other Then ok = False
            End If
            If ok Then
                If mFromEnd Then mLink.FromPort = port Else mLink.ToPort = port
                View.FinishTransaction("Relink")
                View.RaiseLinkRelinked(If(TryCast(mLink.AbstractLink, GoObject), mLink))
            Else
                View.AbortTransaction()
            End If
            StopTool()
        End Sub
    End Class

End Namespace
