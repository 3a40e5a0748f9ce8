' Defines a diagram node, built on the Northwoods GoDiagram library, that draws a junction as an
' icon image with a separate text label and ties it to a JunctionCommon model object. When the
' node's bounds move, OnBoundsChanged shifts the companions by the same offset: the label, an
' anchored annotation and the stored VR label coordinates. Paint picks a drawing mode from layer
' visibility, zoom, view and animation state, then keeps a link line to a linked heat exchanger
' junction in step. The snap and move methods all place the icon's center rather than the node's
' location. The angle functions read the pipes from the model, find the end of each pipe link at
' this junction, and report each pipe's direction in degrees.
Option Strict Off
Option Explicit On
Imports Northwoods.Go
''' <summary>
''' Serializable junction node whose only added child in the constructor is the icon image; the
''' node's own port is hidden and 1 by 1 in size.
''' </summary>
<Serializable()> Friend Class AFTView_Junction
    Inherits GoBasicNode
    Implements AFTDiagramObject

    ''' <summary>
    ''' Built in the constructor but never added as a child of this node, so it does not move with
    ''' the node by itself; AFTAlignLabel places it and OnBoundsChanged shifts it.
    ''' </summary>
    Private mAFTLabel As AFTDiagramLabel
    Private mAFTLabelAlign As AFTDiagramAlign = AFTDiagramAlign.TopCenter
    ''' <summary>
    ''' Gap in diagram units that AFTAlignLabel adds between the icon edge and the label.
    ''' </summary>
    Private mAFTLabelPadding As Integer = 4
    Private mAFTJunctionType As JunctionTypeEnum
    Private mAFTJunction As JunctionCommon
    ''' <summary>
    ''' Created lazily by Paint and added to the document; RemoveHexLink only hides it, so later
    ''' paints reuse the same object.
    ''' </summary>
    Private mHexLink As AFTDiagramHexLink

    ''' <summary>
    ''' When False and LayersUseSimplifiedView is False, Paint draws only a transparent fill in
    ''' place of the icon.
    ''' </summary>
    Friend Property VisibleInLayer As Boolean

    Public Overrides Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set
            MyBase.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Icon center saved by AFTSnapToGridISOFrom2d for AFTSnapToGrid2DFromISO to restore; a value
    ''' of (0,0) reads as empty, so a point saved exactly at the origin is treated as unset.
    ''' </summary>
    Friend Property Point2DOriginal As New PointF(0.0F, 0.0F)

    Friend Property DiagramVRLabel As AFTDiagramLabel '*** Only used for movable junction label in VR

    Private mAFTImage As AFTDiagramImage
    ''' <summary>
    ''' When True, Paint draws a selection rectangle around the icon in the workspace or map view
    ''' and allows the lock icon to show.
    ''' </summary>
    Friend Property AFTPaintSelected As Boolean 'TFS-109827

    ''' <summary>
    ''' Annotation that OnBoundsChanged drags along when its anchor tag resolves back to this node.
    ''' </summary>
    Friend AFTAnchoredAnnotation As AFTView_Annotation

    Friend Overloads ReadOnly Property AFTType() As AFTDiagramObjectType Implements AFTDiagramObject.AFTType
        Get
            Return AFTDiagramObjectType.Junction
        End Get
    End Property

    Public Overloads Overrides Sub DoMove(ByVal view As GoView, ByVal origLoc As PointF, ByVal newLoc As PointF)
        MyBase.DoMove(view, origLoc, newLoc)
    End Sub

    Public Overrides Property Location() As PointF
        Get
            Return MyBase.Location
        End Get
        Set(ByVal Value As PointF)
            MyBase.Location = Value
        End Set
    End Property

    ''' <summary>
    ''' Model junction behind this node; Paint, the label menu handler and the angle functions read
    ''' its fields, so it needs to be assigned before those run.
    ''' </summary>
    Friend Property AFTJunction() As JunctionCommon Implements AFTDiagramObject.AFTJunction
        Get
            Return mAFTJunction
        End Get
        Set(ByVal Value As JunctionCommon)
            mAFTJunction = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter builds a new Pipe_Cls on every call and the setter ignores its value, so nothing
    ''' is stored through this property.
    ''' </summary>
    Friend Property AFTPipe() As Pipe_Cls Implements AFTDiagramObject.AFTPipe
        Get
            Return New Pipe_Cls()
        End Get
        Set(ByVal Value As Pipe_Cls)
        End Set
    End Property

    Friend Property AFTJunctionType() As JunctionTypeEnum Implements AFTDiagramObject.AFTJunctionType
        Get
            Return mAFTJunctionType
        End Get
        Set(ByVal Value As JunctionTypeEnum)
            mAFTJunctionType = Value
        End Set
    End Property

    Friend Property AFTLabel() As AFTDiagramLabel Implements AFTDiagramObject.AFTLabel
        Get
            Return mAFTLabel
        End Get
        Set(ByVal Value As AFTDiagramLabel)
            mAFTLabel = Value
        End Set
    End Property

    Friend Property Image() As AFTDiagramImage
        Get
            Return mAFTImage
        End Get
        Set(ByVal Value As AFTDiagramImage)
            mAFTImage = Value
        End Set
    End Property

    Friend Property AFTLabelAlign() As AFTDiagramAlign Implements AFTDiagramObject.AFTLabelAlign
        Get
            Return mAFTLabelAlign
        End Get
        Set(ByVal Value As AFTDiagramAlign)
            mAFTLabelAlign = Value
        End Set
    End Property

    Friend Property AFTLabelPadding() As Integer
        Get
            Return mAFTLabelPadding
        End Get
        Set(ByVal Value As Integer)
            mAFTLabelPadding = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        ' Icon side length is JunctionIconSize taken as a percentage of 32 units, e.g. 150 gives
        ' 48 and 100 gives 32.
        Dim xw As Single = (ComponentData.WorkspacePref.JunctionIconSize / 100.0R) * 32
        mAFTImage = New AFTDiagramImage(Me)
        mAFTImage.Image = My.Resources.z1010
        mAFTImage.Size = New SizeF(xw, xw)
        mAFTImage.ResizesRealtime = False
        mAFTImage.AutoResizes = False
        mAFTImage.AutoRescales = False
        mAFTImage.Shadowed = False
        mAFTImage.Resizable = False
        mAFTImage.Movable = True
        mAFTImage.Selectable = True
        mAFTImage.DragsNode = True
        ' Offsetting by half the size centers the icon on the node origin, e.g. a 32-unit icon
        ' spans -16 to 16.
        mAFTImage.Top = -xw / 2
        mAFTImage.Left = -xw / 2

        ' The label starts 5 units wide, but AutoResizes lets it grow to fit its text.
        mAFTLabel = New AFTDiagramLabel(Me)
        mAFTLabel.Height = 16
        mAFTLabel.Width = 5
        mAFTLabel.AutoRescales = False
        mAFTLabel.AutoResizes = True
        mAFTLabel.Bordered = False
        mAFTLabel.Editable = False
        mAFTLabel.Movable = True
        mAFTLabel.Multiline = True
        mAFTLabel.Resizable = True
        mAFTLabel.Text = "Junction"
        mAFTLabel.Alignment = 2
        mAFTLabel.Top = 0
        mAFTLabel.Left = 0
        mAFTLabel.TransparentBackground = True
        mAFTLabel.Wrapping = False
        mAFTLabel.ViewName = "DiagramWS"

        ' The node itself is a 1 by 1 unselectable box at the origin; SelectionObject and
        ' AddSelectionHandles redirect selection to the icon.
        Me.Pen = Pens.Orange
        Me.Brush = Brushes.Orange

        Me.AutoRescales = False
        Me.AutoResizes = False
        Me.Selectable = False
        Me.Shadowed = False
        Me.Movable = True
        Me.Resizable = False
        Me.Reshapable = False
        Me.PickableBackground = False
        Me.Editable = False
        Me.Width = 1
        Me.Height = 1
        Me.Left = 0
        Me.Top = 0

        ' Invisible 1 by 1 port; IsValidSelfNode False rejects links from this node back to
        ' itself, and DragsNode makes a drag on the port move the whole node.
        Me.Port.Style = GoPortStyle.Rectangle
        Me.Port.PenColor = Color.Red
        Me.Port.BrushColor = Color.Lime
        Me.Port.AutoRescales = False
        Me.Port.Width = 1
        Me.Port.Height = 1
        Me.Port.Visible = False
        Me.Port.IsValidSelfNode = False
        Me.Port.PenWidth = 1
        Me.Port.Selectable = False
        Me.Port.Movable = False
        Me.Port.DragsNode = True

        Me.Add(mAFTImage)
    End Sub

    Public Overrides Sub Changing(ByVal subhint As Integer)
        MyBase.Changing(subhint)
    End Sub

    Public Overrides Sub ChangeValue(ByVal e As GoChangedEventArgs, ByVal undo As Boolean)
        MyBase.ChangeValue(e, undo)
    End Sub

    ''' <summary>
    ''' Shifts each companion object by the node's move offset, e.g. a move of Left from 100 to 130
    ''' adds 30 to the label's Left; size-only changes do nothing.
    ''' </summary>
    Protected Overrides Sub OnBoundsChanged(ByVal old As RectangleF)
        MyBase.OnBoundsChanged(old)
        If old.Location <> Me.Bounds.Location Then
            Try
                ' A label that is itself in the workspace selection is skipped, as the drag is
                ' already moving it.
                If Not FORMWorkspace.DiagramWS.Selection.Contains(AFTLabel) Then
                    AFTLabel.Top = AFTLabel.Top + (Me.Top - old.Top)
                    AFTLabel.Left = AFTLabel.Left + (Me.Left - old.Left)
                End If
                If AFTAnchoredAnnotation IsNot Nothing Then
                    ' The annotation follows only when its anchor tag is positive, its anchor type
                    ' is Pipe, and looking that tag up as a junction returns this very node.
                    If AFTAnchoredAnnotation.AFTAnnotation.AnchorObjectTag > 0 And AFTAnchoredAnnotation.AFTAnnotation.AnchorType = Annotation.AnnotationAnchorTypeEnum.Pipe Then
                        If JctObj(JctIndexFromTag(AFTAnchoredAnnotation.AFTAnnotation.AnchorObjectTag)).GoJunction Is Me Then
                            If Not FORMWorkspace.DiagramWS.Selection.Contains(AFTAnchoredAnnotation) Then
                                AFTAnchoredAnnotation.Top = AFTAnchoredAnnotation.Top + (Me.Top - old.Top)
                                AFTAnchoredAnnotation.Left = AFTAnchoredAnnotation.Left + (Me.Left - old.Left)
                                AFTAnchoredAnnotation.Line.Top = AFTAnchoredAnnotation.Line.Top + (Me.Top - old.Top)
                                AFTAnchoredAnnotation.Line.Left = AFTAnchoredAnnotation.Line.Left + (Me.Left - old.Left)
                            End If
                        End If
                    End If
                End If
                If AFTJunction IsNot Nothing Then
                    ' VR label coordinates equal to -999999 are left unchanged; any other value
                    ' moves by the same offset.
                    If AFTJunction.VRLabelX <> -999999 Then AFTJunction.VRLabelX = AFTJunction.VRLabelX + (Me.Left - old.Left)
                    If AFTJunction.VRLabelY <> -999999 Then AFTJunction.VRLabelY = AFTJunction.VRLabelY + (Me.Top - old.Top)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Overrides Sub Changed(ByVal subhint As Integer, ByVal oldI As Integer, ByVal oldVal As Object, ByVal oldRect As RectangleF, ByVal newI As Integer, ByVal newVal As Object, ByVal newRect As RectangleF)
        MyBase.Changed(subhint, oldI, oldVal, oldRect, newI, newVal, newRect)
    End Sub

    Public Sub SetProperties(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
    End Sub

    ''' <summary>
    ''' Three exclusive modes: hidden in its layer, greeked when the zoom is below PaintGreekScale
    ''' and the view is not printing, or full drawing. The heat exchanger link step after them runs
    ''' in every mode.
    ''' </summary>
    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
        Try
            Dim PipeIsSelected As Boolean = False

            If Me.VisibleInLayer = False And LayersUseSimplifiedView = False Then
                g.FillRectangle(Brushes.Transparent, Me.Image.Left, Me.Image.Top, Me.Image.Width, Me.Image.Height)
                ' For a selected junction hidden by its layer, a disabled-eye icon is drawn
                ' centered horizontally and 38 units above the node location.
                If AFTJunction.Selected Then g.DrawImageUnscaled(My.Resources.aft16_eyeballDisabled, CInt(Me.Location.X - My.Resources.aft16_eyeballDisabled.Width / 2), CInt(Me.Location.Y - 38))
            ElseIf (view.DocScale < view.PaintGreekScale) And (Not view.IsPrinting) Then
                g.FillRectangle(Brushes.LightGray, Me.Image.Left, Me.Image.Top, Me.Image.Width, Me.Image.Height)
            Else
                Me.SetProperties(g, view)

                'ABFT-166
                If (My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown) Then
                    g.DrawRectangle(Pens.Green, Me.Left, Me.Top, Me.Width, Me.Height)
                    g.FillRectangle(Brushes.Green, Me.Center.X - 2, Me.Center.Y - 2, 4, 4)
                End If

                If view.Name = FORMWorkspace.DiagramWS.Name Or view.Name = "DiagramMap" Then
                    If AFTPaintSelected Then
                        Using MyBrush As New SolidBrush(view.PrimarySelectionColor), MyPen As New Pen(MyBrush, 2)
                            g.DrawRectangle(MyPen, mAFTImage.Left - 1, mAFTImage.Top - 1, mAFTImage.Width + 2, mAFTImage.Height + 2)
                        End Using
                        PipeIsSelected = True
                    End If
                ElseIf view.Name = FORMVisual.DiagramVR.Name Then
                    If DiagramVRLabel IsNot Nothing Then
                        If view.Selection.Count = 1 And view.Selection.Contains(DiagramVRLabel) Then
                            Using RedBrush As New SolidBrush(Color.Red), RedPen As New Pen(RedBrush, 2)
                                g.DrawRectangle(RedPen, mAFTImage.Left - 1, mAFTImage.Top - 1, mAFTImage.Width + 2, mAFTImage.Height + 2)
                            End Using
                        End If
                    End If
                End If

                ' In the VR view during transient animation, the base drawing is replaced by the
                ' VR label alone or by a rescaled icon.
                If view.Name = FORMVisual.DiagramVR.Name And Graphics.VisualOutput.AnimateOn And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                    If Graphics.VisualOutput.AnimateJunctionLines Then
                        JctObj(AFTJunction.JctIndex).VRObject.DiagramVRLabel.Paint(g, FORMVisual.DiagramVR)
                    Else
                        ' Animated icon side is AnimateJunctionSize / 10 * 32, e.g. 10 gives 32
                        ' and 5 gives 16, centered on the node location; at 0 the label is not
                        ' painted.
                        Dim JunctionSize As Single = CSng(Graphics.VisualOutput.AnimateJunctionSize / 10 * 32)
                        Dim ImageLocation As New PointF(Me.Location.X - JunctionSize / 2, Me.Location.Y - JunctionSize / 2)
                        Dim ImageSize As New SizeF(JunctionSize, JunctionSize)
                        Dim ImageRect As New RectangleF(ImageLocation, ImageSize)
                        g.DrawImage(mAFTImage.Image, ImageRect)
                        If Graphics.VisualOutput.AnimateJunctionSize > 0 Then JctObj(AFTJunction.JctIndex).VRObject.DiagramVRLabel.Paint(g, FORMVisual.DiagramVR)
                    End If
                Else
                    MyBase.Paint(g, view)
                End If

                If Not Me.Image.Movable Then
                    ' VB's And binds tighter than Or, so the lock shows for mode All, for mode
                    ' Selected with the junction selected, or when PipeIsSelected was set above.
                    If FORMWorkspace.ShowLockState = Workspace_Form.ShowLockStateEnum.All Or FORMWorkspace.ShowLockState = Workspace_Form.ShowLockStateEnum.Selected And AFTJunction.Selected Or PipeIsSelected Then
                        ' The lock icon sits left of the label with an 8-unit gap and 4 units
                        ' above the label's top.
                        If VisibleInLayer Or LayersUseSimplifiedView Then g.DrawImageUnscaled(FORMWorkspace.LockImage, CInt(AFTLabel.Location.X - FORMWorkspace.LockImage.Width - 8), CInt(AFTLabel.Location.Y - 4))
                    End If
                End If

                If AFTJunction.SpecialCondition > 0 Then
                    Try
                        ' A white rectangle is drawn first and the closed-style rectangle over it,
                        ' both inset 1 unit inside the icon, so a dashed closed style shows white
                        ' in its gaps.
                        If ComponentData.WorkspacePref.ShowClosedJctBorder And AFTJunction.ModelStatus = 1 Then
                            Using ClosedBrush As New SolidBrush(ComponentData.WorkspacePref.ClosedJctColor), ClosedPen As New Pen(ClosedBrush, 2), WhiteBrush As New SolidBrush(Color.White), WhitePen As New Pen(WhiteBrush, 2)
                                ClosedPen.DashStyle = ComponentData.WorkspacePref.ClosedPipeStyle
                                g.DrawRectangle(WhitePen, mAFTImage.Left + 1, mAFTImage.Top + 1, mAFTImage.Width - 2, mAFTImage.Height - 2)
                                g.DrawRectangle(ClosedPen, mAFTImage.Left + 1, mAFTImage.Top + 1, mAFTImage.Width - 2, mAFTImage.Height - 2)
                            End Using
                        End If
                    Catch ex2 As Exception
                    End Try
                End If
            End If

            ' For junction type 15 with heat transfer modeled, a line joins this icon's center to
            ' the center of the junction whose tag is in LinkThermalToHexNumber; every other
            ' outcome hides the line.
            If AFTJunction.JctType = 15 And Output_Mod.IsHeatTransferModeled() Then
                If AFTJunction.JHeatExch.LinkThermalToHexNumber > 0 Then
                    AFTJunction.JHeatExch.LinkThermalToHexIndex = JctIndexFromTag(AFTJunction.JHeatExch.LinkThermalToHexNumber)
                    ' A resolved index of 0 or less means the tag matched no junction.
                    If AFTJunction.JHeatExch.LinkThermalToHexIndex > 0 Then
                        Dim StartPoint As PointF = Me.Image.Center
                        Dim EndPoint As PointF = JctObj(AFTJunction.JHeatExch.LinkThermalToHexIndex).GoJunction.Image.Center
                        If mHexLink Is Nothing Then
                            mHexLink = New AFTDiagramHexLink()
                            mHexLink.AddPoint(StartPoint)
                            mHexLink.AddPoint(EndPoint)
                            Me.Document.Add(mHexLink)
                            ' Passing Nothing as the destination moves the link to the start of
                            ' the default layer, so it is painted beneath the other objects there.
                            Me.Document.DefaultLayer.MoveBefore(Nothing, mHexLink)
                        Else
                            ' On later paints both end points are reset, so the line follows
                            ' either junction as it moves.
                            If Not mHexLink.Visible Then mHexLink.Visible = True
                            mHexLink.SetPoint(0, StartPoint)
                            mHexLink.SetPoint(1, EndPoint)
                        End If
                    Else
                        RemoveHexLink()
                    End If
                Else
                    RemoveHexLink()
                End If
            Else
                RemoveHexLink()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the link instead of removing it from the document, so Paint can show the same object
    ''' again.
    ''' </summary>
    Public Sub RemoveHexLink()
        If mHexLink IsNot Nothing Then
            Try
                mHexLink.Visible = False
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Context-menu handler that maps the item's exact text to an alignment; sender must be a
    ''' ToolStripMenuItem or DirectCast throws, and text that matches no case moves nothing but
    ''' still clears WSLabelDefaultLocation.
    ''' </summary>
    Friend Sub AlignAFTLabel(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If MenuItem IsNot Nothing Then
            Select Case MenuItem.Text
                Case "Bottom Center"
                    AFTAlignLabel(AFTDiagramAlign.BottomCenter)
                Case "Bottom Left"
                    AFTAlignLabel(AFTDiagramAlign.BottomLeft)
                Case "Bottom Right"
                    AFTAlignLabel(AFTDiagramAlign.BottomRight)
                Case "Middle Left"
                    AFTAlignLabel(AFTDiagramAlign.Left)
                Case "Middle Right"
                    AFTAlignLabel(AFTDiagramAlign.Right)
                Case "Top Center"
                    AFTAlignLabel(AFTDiagramAlign.TopCenter)
                Case "Top Left"
                    AFTAlignLabel(AFTDiagramAlign.TopLeft)
                Case "Top Right"
                    AFTAlignLabel(AFTDiagramAlign.TopRight)
            End Select
            AFTJunction.WSLabelDefaultLocation = False
        End If
    End Sub

    ''' <summary>
    ''' Places the label's center at one of eight points around the icon, each rounded to whole
    ''' units. Example: icon Left and Top -16, size 32, label 50 by 16, padding 4 gives left -45,
    ''' right 45, center 0, top -28, middle 0 and bottom 28. TopCenter then puts the label's bottom
    ''' edge at -20, 4 units above the icon. mAFTLabelAlign is not updated here.
    ''' </summary>
    Friend Sub AFTAlignLabel(ByVal alignment As AFTDiagramAlign) Implements AFTDiagramObject.AFTAlignLabel
        Dim AlignLeft As Integer = CInt(mAFTImage.Left - mAFTLabel.Width / 2.0F - mAFTLabelPadding)
        Dim AlignRight As Integer = CInt(mAFTImage.Left + mAFTImage.Width + mAFTLabel.Width / 2.0F + mAFTLabelPadding)
        Dim AlignCenter As Integer = CInt(mAFTImage.Left + mAFTImage.Width / 2.0F)
        Dim AlignTop As Integer = CInt(mAFTImage.Top - mAFTLabel.Height / 2.0F - mAFTLabelPadding)
        Dim AlignMiddle As Integer = CInt(mAFTImage.Top + mAFTImage.Height / 2.0F)
        Dim AlignBottom As Integer = CInt(mAFTImage.Top + mAFTImage.Height + mAFTLabel.Height / 2.0F + mAFTLabelPadding)

        Try
            Select Case alignment
                Case AFTDiagramAlign.TopLeft
                    mAFTLabel.Center = New PointF(AlignLeft, AlignTop)
                Case AFTDiagramAlign.TopCenter
                    mAFTLabel.Center = New PointF(AlignCenter, AlignTop)
                Case AFTDiagramAlign.TopRight
                    mAFTLabel.Center = New PointF(AlignRight, AlignTop)
                Case AFTDiagramAlign.Left
                    mAFTLabel.Center = New PointF(AlignLeft, AlignMiddle)
                Case AFTDiagramAlign.Right
                    mAFTLabel.Center = New PointF(AlignRight, AlignMiddle)
                Case AFTDiagramAlign.BottomLeft
                    mAFTLabel.Center = New PointF(AlignLeft, AlignBottom)
                Case AFTDiagramAlign.BottomCenter
                    mAFTLabel.Center = New PointF(AlignCenter, AlignBottom)
                Case AFTDiagramAlign.BottomRight
                    mAFTLabel.Center = New PointF(AlignRight, AlignBottom)
            End Select
            Me.InvalidateViews()
            ' The document-wide repaint is skipped while PreventJctLabelAlignWorkspaceRefresh is
            ' set; only this node's views are repainted then.
            If Me.IsInDocument And Not PreventJctLabelAlignWorkspaceRefresh Then Me.Document.InvalidateViews()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles go on the icon, so selecting the junction looks like selecting its image, not the 1
    ''' by 1 node.
    ''' </summary>
    Public Overrides Sub AddSelectionHandles(ByVal sel As GoSelection, ByVal selectedObj As GoObject)
        mAFTImage.AddSelectionHandles(sel, mAFTImage)
    End Sub

    Public Overrides ReadOnly Property SelectionObject() As GoObject
        Get
            Return mAFTImage
        End Get
    End Property

    ''' <summary>
    ''' Does nothing while the tee/wye background worker is busy, a tee auto-arrange is solving, or
    ''' the workspace's dragging tool is active.
    ''' </summary>
    Friend Sub AFTSnapToGrid(ByVal View As AFTDiagram, Optional ByVal OriginalActionType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined) Implements AFTDiagramObject.AFTSnapToGrid
        If Graphics.TeeWyeAutoOrientBackgroundWorker.IsBusy Or Graphics.SolvingTeeAutoArrange Or TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolDragging Then Exit Sub

        ' Snaps the icon center and moves the node by the difference, e.g. center (103,47) snapped
        ' to (100,50) shifts the location by (-3,+3).
        Dim SnappedPoint As PointF = View.Grid.SnapPoint(Me.Image.Center, Me.Image, View)
        Dim diffX As Single = Me.Image.Center.X - SnappedPoint.X
        Dim diffY As Single = Me.Image.Center.Y - SnappedPoint.Y
        Me.Location = New PointF(Me.Location.X - diffX, Me.Location.Y - diffY)
    End Sub

    ''' <summary>
    ''' Returns from the isometric grid to the 2D grid, either to the point saved before the
    ''' isometric snap or, when none is saved, to the 2D point for the isometric cell the icon is
    ''' in. Point2DOriginal is not cleared afterwards.
    ''' </summary>
    Friend Sub AFTSnapToGrid2DFromISO(ByVal View As AFTDiagram)
        If FORMWorkspace.SuppressSnapping Then Exit Sub

        Dim PointJustFromShift As PointF
        Dim LeftCell As Integer
        Dim TopCell As Integer
        If Point2DOriginal.IsEmpty Then
            PointJustFromShift = DirectCast(View.Grid, AFTViewGrid).GetIsoGridPoint(Me.Image.Center, LeftCell, TopCell)
            PointJustFromShift = DirectCast(View.Grid, AFTViewGrid).Get2DGridPoint(LeftCell, TopCell)
        Else
            PointJustFromShift = Point2DOriginal
        End If

        Dim diffX As Single = Me.Image.Center.X - PointJustFromShift.X
        Dim diffY As Single = Me.Image.Center.Y - PointJustFromShift.Y
        Me.Location = New PointF(Me.Location.X - diffX, Me.Location.Y - diffY)
    End Sub

    ''' <summary>
    ''' Saves the current icon center first so AFTSnapToGrid2DFromISO can restore it, then snaps the
    ''' icon onto an isometric grid point.
    ''' </summary>
    Friend Sub AFTSnapToGridISOFrom2d(ByVal View As AFTDiagram, ByRef DeltaPoint As PointF)
        Point2DOriginal = Me.Image.Center

        Dim IntersectionLoc As PointF = View.SnapPoint(Me.Image.Center, Nothing)
        Dim NewXStart As Single = IntersectionLoc.X
        ' For a positive coordinate, subtracting the remainder before dividing gives the whole
        ' cell index, e.g. x 60 with cell width 20 gives index 3.
        Dim ISOIndex_X As Integer = CInt((NewXStart - NewXStart Mod View.GridCellSize.Width) / View.GridCellSize.Width)
        Dim NewYStart As Single = IntersectionLoc.Y
        Dim ISOIndex_Y As Integer = CInt(Math.Abs((NewYStart - NewYStart Mod View.GridCellSize.Width) / View.GridCellSize.Width - DirectCast(View.Grid, AFTViewGrid).ISOStartLine))
        Dim LeftPoint As PointF = DirectCast(View.Grid, AFTViewGrid).GetIsoGridPoint(ISOIndex_X, ISOIndex_Y)

        Dim diffX As Single = Me.Image.Center.X - LeftPoint.X
        Dim diffY As Single = Me.Image.Center.Y - LeftPoint.Y
        Me.Location = New PointF(Me.Location.X - diffX, Me.Location.Y - diffY)

        ' DeltaPoint only ever decreases, so a caller passing one DeltaPoint through several
        ' junctions collects the smallest new X and Y.
        If Me.Location.X < DeltaPoint.X Then DeltaPoint.X = Me.Location.X
        If Me.Location.Y < DeltaPoint.Y Then DeltaPoint.Y = Me.Location.Y
    End Sub

    ''' <summary>
    ''' Moves the node so that its icon center lands on the target point, snapped first when the
    ''' view's drag snapping is on.
    ''' </summary>
    Friend Sub MoveJunction(ByVal NewImageLocation As PointF, ByVal view As GoView)
        If view.GridSnapDrag <> GoViewSnapStyle.None Then
            NewImageLocation = view.Grid.SnapPoint(NewImageLocation, Me, view)
        End If

        Dim DeltaY As Single
        Dim DeltaX As Single = NewImageLocation.X - Me.Image.Center.X
        DeltaY = NewImageLocation.Y - Me.Image.Center.Y
        Me.Center = New PointF(Me.Center.X + DeltaX, Me.Center.Y + DeltaY)

        ' The clamp to 0 sets the icon's center, not the node's, and applies to each axis
        ' separately.
        If Me.Image.Center.X < 0 Then Me.Image.Center = New PointF(0, Me.Image.Center.Y)
        If Me.Image.Center.Y < 0 Then Me.Image.Center = New PointF(Me.Image.Center.X, 0)
    End Sub

    ''' <summary>
    ''' Builds "type:angle:angle...", e.g. type 5 with angles 0 and 180 gives "5:0:180"; with no
    ''' model junction it returns an empty string.
    ''' </summary>
    Friend Function AFTPipeAnglesString() As String
        Dim JctInfo As String = ""

        If Me.AFTJunction Is Nothing Then Return JctInfo

        JctInfo = CStr(Me.AFTJunction.JctType)
        For Each ConnectionAngle As Integer In Me.AFTPipeAngles
            JctInfo &= ":" & CStr(ConnectionAngle)
        Next
        Return JctInfo
    End Function

    ''' <summary>
    ''' Returns one direction in whole degrees for each connected pipe, measured from this junction
    ''' toward the next point on the pipe link. Screen Y grows downward, so 90 points down and 270
    ''' up.
    ''' </summary>
    Friend Function AFTPipeAngles() As List(Of Integer)
        Dim AngleList As New List(Of Integer)

        Dim StartPoint As New PointF
        Dim EndPoint As PointF

        Dim PipeDyn As AFTView_Pipe

        For PipeCtr As Integer = 1 To Me.AFTJunction.NumberOfPipes

            REM GET PIPE FIRST POINT
            Try
                Dim ConnectedPipe As Pipe_Cls = PipeObj(PipeIndexFromTag(Me.AFTJunction.PipeNumber(PipeCtr)))
                ' Pipes that cannot be found, or whose links have fewer than 2 points, are
                ' skipped.
                If ConnectedPipe Is Nothing Then Continue For
                PipeDyn = ConnectedPipe.GoPipe
                If (PipeDyn.RealLink.PointsCount < 2) Then Continue For
            Catch ex As Exception
                Continue For
            End Try

            StartPoint = PipeDyn.RealLink.GetPoint(0)

            ' PointF.Equals compares exactly, so a pipe counts only when one of its link ends
            ' equals the node center; otherwise it is skipped.
            If StartPoint.Equals(Me.Center) Then
                EndPoint = PipeDyn.RealLink.GetPoint(1)
            Else
                StartPoint = PipeDyn.RealLink.GetPoint(PipeDyn.RealLink.PointsCount - 1)
                If StartPoint.Equals(Me.Center) Then
                    EndPoint = PipeDyn.RealLink.GetPoint(PipeDyn.RealLink.PointsCount - 2)
                Else
                    Continue For 'Can't Figure Out How To Compare To Only Endpoint!
                End If
            End If

            Dim XDiffSquared As Double = Math.Pow(EndPoint.X - StartPoint.X, 2)
            Dim YDiffSquared As Double = Math.Pow(EndPoint.Y - StartPoint.Y, 2)
            Dim AngleRadians As Double = Math.Atan2(EndPoint.Y - StartPoint.Y, EndPoint.X - StartPoint.X)
            ' Example: start (100,100) and end (100,50) give Atan2 of -90 degrees, which adding
            ' 360 and taking Mod 360 turns into 270.
            Dim AngleDBL As Double = ((AngleRadians * (180 / Math.PI)) + 360) Mod 360 'Just normalize to greater than 0

            ' Angles that round to a value already in the list are dropped, so two pipes leaving
            ' in the same direction add a single entry.
            If Not AngleList.Contains(CInt(AngleDBL)) Then AngleList.Add(CInt(AngleDBL))
        Next

        Try
            ' For junction type 5 with two pipes, the first found angle and which pipe has the
            ' larger diameter in feet pick a fixed ordered pair. Example: first angle 180 with the
            ' upstream pipe larger gives {0,180}, otherwise {180,0}. A first angle outside the
            ' eight cases falls through to the sorted list.
            If Me.AFTJunction.JctType = 5 AndAlso Me.AFTJunction.NumberOfPipes = 2 Then
                Dim UpstreamPipe As Pipe_Cls = PipeObj(Me.AFTJunction.GetUpstreamPipeIndex(False))
                Dim DownstreamPipe As Pipe_Cls = PipeObj(Me.AFTJunction.GetDownstreamPipeIndex)
                If UpstreamPipe Is Nothing OrElse DownstreamPipe Is Nothing Then Exit Try

                ' Units of "None" are converted as feet.
                Dim UpstreamUnits As String = If(UpstreamPipe.IDUnits = "None", "Feet", UpstreamPipe.IDUnits)
                Dim DownstreamUnits As String = If(DownstreamPipe.IDUnits = "None", "Feet", DownstreamPipe.IDUnits)
                Dim UpstreamID As Double = UpstreamPipe.ID * Units_Mod.Convert_To_Feet(UpstreamUnits)
                Dim DownstreamID As Double = DownstreamPipe.ID * Units_Mod.Convert_To_Feet(DownstreamUnits)

                Select Case AngleList(0).ToString
                    Case "180"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {0, 180}
                        End If
                        Return New List(Of Integer) From {180, 0}
                    Case "0"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {180, 0}
                        End If
                        Return New List(Of Integer) From {0, 180}
                    Case "270"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {90, 270}
                        End If
                        Return New List(Of Integer) From {270, 90}
                    Case "90"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {270, 90}
                        End If
                        Return New List(Of Integer) From {90, 270}
                    Case "207"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {27, 207}
                        End If
                        Return New List(Of Integer) From {207, 27}
                    Case "27"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {207, 27}
                        End If
                        Return New List(Of Integer) From {27, 207}
                    Case "153"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {153, 333}
                        End If
                        Return New List(Of Integer) From {333, 153}
                    Case "333"
                        If UpstreamID > DownstreamID Then
                            Return New List(Of Integer) From {333, 153}
                        End If
                        Return New List(Of Integer) From {153, 333}
                End Select
            ElseIf Me.AFTJunction.JctType = 10 AndAlso Me.AFTJunction.NumberOfPipes = 2 AndAlso AngleList.Count = 2 Then
                'CROSS JUNCTION IS SAME WAY
                Return AngleList
            End If

        Catch ex As Exception
            ' Any failure, including reading AngleList(0) from an empty list, yields an empty
            ' list.
            Return New List(Of Integer) 'ABFT-179
        End Try

        AngleList.Sort()
        Return AngleList
    End Function

    ''' <summary>
    ''' Builds "type:tag;angle:tag;angle..." in ascending pipe tag order, e.g. pipe 7 at 90 and pipe
    ''' 2 at 0 on type 3 give "3:2;0:7;90".
    ''' </summary>
    Friend Function AFTPipeAnglesStringWithPipeTags() As String
        Dim JctInfo As String = CStr(Me.AFTJunction.JctType)

        Dim DictionaryAngles As SortedList(Of Integer, Integer) = Me.AFTPipeAnglesWithPipeTags
        For Each ID As Integer In DictionaryAngles.Keys
            JctInfo &= ":" & CStr(ID) & ";" & CStr(DictionaryAngles(ID))
        Next

        Return JctInfo
    End Function

    ''' <summary>
    ''' Maps each connected pipe's number to its angle in whole degrees, measured as in
    ''' AFTPipeAngles.
    ''' </summary>
    Friend Function AFTPipeAnglesWithPipeTags() As SortedList(Of Integer, Integer)
        Dim DictionaryAngleWithTag As New SortedList(Of Integer, Integer)

        ' Unlike AFTPipeAngles, a pipe end counts if it falls anywhere inside a rectangle of the
        ' node's current size centered on its Center.
        Dim PipeBounds As New RectangleF(Me.Center.X - (Me.Size.Width / 2), Me.Center.Y - (Me.Size.Height / 2), Me.Size.Width, Me.Size.Height)

        Dim StartPoint As New PointF
        Dim EndPoint As PointF
        Dim PipeDyn As AFTView_Pipe

        Dim CurrentJunction As JunctionCommon = JctObj(AFTJunction.JctIndex)
        ' SetConnectedPipes is called on the model junction at JctIndex before its pipe numbers
        ' are read below.
        CurrentJunction.SetConnectedPipes(True, False)

        For PipeCtr As Integer = 1 To Me.AFTJunction.NumberOfPipes
            ' Pipe numbers of 0 are skipped. There is no Try in this loop, so a failed pipe lookup
            ' propagates to the caller.
            If Me.AFTJunction.PipeNumber(PipeCtr) = 0 Then Continue For

            PipeDyn = PipeObj(PipeIndexFromTag(Me.AFTJunction.PipeNumber(PipeCtr))).GoPipe
            Dim PipeTag As Integer = PipeDyn.AFTPipe.Number

            StartPoint = PipeDyn.RealLink.GetPoint(0)

            If PipeBounds.Contains(StartPoint) Then
                EndPoint = PipeDyn.RealLink.GetPoint(1)
            Else
                StartPoint = PipeDyn.RealLink.GetPoint(PipeDyn.RealLink.PointsCount - 1)
                If PipeBounds.Contains(StartPoint) Then
                    EndPoint = PipeDyn.RealLink.GetPoint(PipeDyn.RealLink.PointsCount - 2)
                Else
                    Continue For 'Can't Figure Out How To Compare To Only Endpoint!
                End If
            End If

            Dim XDiffSquared As Double = Math.Pow(EndPoint.X - StartPoint.X, 2)
            Dim YDiffSquared As Double = Math.Pow(EndPoint.Y - StartPoint.Y, 2)
            Dim AngleRadians As Double = Math.Atan2(EndPoint.Y - StartPoint.Y, EndPoint.X - StartPoint.X)
            Dim AngleDBL As Double = ((AngleRadians * (180 / Math.PI)) + 360) Mod 360 'Just normalize to greater than 0

            ' When a pipe number repeats, the first angle found is kept.
            If DictionaryAngleWithTag.ContainsKey(PipeTag) Then
            Else
                DictionaryAngleWithTag.Add(PipeTag, CInt(AngleDBL))
            End If
        Next

        Return DictionaryAngleWithTag
    End Function
End Class
