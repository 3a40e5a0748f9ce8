''' <summary>
''' A selectable user control for one item in a guide, with a caption, a description, images and
''' child items. Clicking any part toggles GuideSelected, whose setter calls Selectme. Selectme
''' restyles the item, deselects sibling items in the same Panel, shows tooltip bubbles and raises
''' Selected. Tooltip entries added through AddGuideTooltip are stored by name in
''' GuidetooltipControls. showTooltips looks them up on several application forms and turns them
''' into screen points for numbered direction bubbles. rescaleMe runs on resize and on visibility
''' change: it shows the full layout at GuideOriginalWidth and otherwise scales the caption font and
''' hides the extras.
''' </summary>
Friend Class GuideItem_UC
  ''' <summary>
  ''' Raised at the end of every Selectme call, whether the item is being selected or deselected, so
  ''' siblings deselected by Selectme raise it too.
  ''' </summary>
  Friend Event Selected(ByVal gi As GuideItem_UC)
  ''' <summary>
  ''' Raised only by the click handler, after an already selected item has been clicked and turned
  ''' off.
  ''' </summary>
  Friend Event DeSelected(ByVal gi As GuideItem_UC)
  Friend Event ItemClicked(ByVal gi As GuideItem_UC)
  ''' <summary>
  ''' ItemPreClick fires before the selection state changes, and ItemClicked fires after it.
  ''' </summary>
  Friend Event ItemPreClick(ByVal gi As GuideItem_UC)

  ''' <summary>
  ''' Filled by AddGuideTooltip and read again by showTooltips each time the item is selected.
  ''' </summary>
  Friend Property GuidetooltipControls As List(Of GuideToolTipControl) = New List(Of GuideToolTipControl)
  Friend Property GuideVisibleGroups As List(Of Integer) = New List(Of Integer)
  Friend Property GuideVisibleGroup As Integer = -1
  ''' <summary>
  ''' The width at which the full layout is shown; rescaleMe treats a value of 0 as "no base" and
  ''' leaves the layout alone.
  ''' </summary>
  Friend Property GuideOriginalWidth As Integer
  ''' <summary>
  ''' Captured in New from the designer font; rescaleMe restores it at the original width and uses
  ''' its Size as the base for scaling.
  ''' </summary>
  Friend Property GuideOriginalCaptionFont As Font
  Friend Property GuideOriginalDescFont As Font
  ''' <summary>
  ''' The font created by the last scaled rescale, kept so it can be disposed once a newer one
  ''' replaces it.
  ''' </summary>
  Private mScaledCaptionFont As Font

  <ComponentModel.Browsable(False)> Friend Property GuideParent As GuideItem_UC
  <ComponentModel.Browsable(False)> Friend Property ID As String


  <ComponentModel.Browsable(False)> Friend Property GuideChildren As List(Of GuideItem_UC) = New List(Of GuideItem_UC)

  <ComponentModel.Browsable(True)> Friend Property GuidePath As Integer = -1

  <ComponentModel.Browsable(False)> Friend Property GuidePanel As Panel

  ''' <summary>
  ''' Selectme also writes this field directly, so siblings deselected through Selectme change state
  ''' without running the property setter.
  ''' </summary>
  Dim mGuideSelected As Boolean
  <ComponentModel.Browsable(True)> Friend Property GuideSelected() As Boolean
    Get
      Return mGuideSelected
    End Get
    Set(ByVal value As Boolean)
      mGuideSelected = value
      ' Passing True for deselect means any assignment, True or False, also sends the siblings in
      ' a parent Panel through Selectme(False, False).
      Selectme(value, True)
    End Set
  End Property

  <ComponentModel.Browsable(True)> Friend Property GuideCaption() As String
    Get
      Return lblCaption.Text
    End Get
    Set(ByVal value As String)
      Me.lblCaption.Text = value
    End Set
  End Property

  <ComponentModel.Browsable(True)> Friend Property GuideDescription() As String
    Get
      Return lblDescription.Text
    End Get
    Set(ByVal value As String)
      lblDescription.Text = value
      ' An empty description hides the label; the mouse-move handler then shows the description as
      ' a tooltip instead.
      If lblDescription.Text = "" Then
        lblDescription.Visible = False
      Else
        lblDescription.Visible = True
      End If
    End Set
  End Property

  Friend Property GuideLevelCaption As String = ""

  Friend Property GuideCaptionImage() As Image
    Get
      Return imgCaption.Image
    End Get
    Set(ByVal value As Image)
      imgCaption.Image = value
      ' The caption alignment is changed only in this branch, where the image is removed.
      If imgCaption.Image Is Nothing Then
        imgCaption.Visible = False
        lblCaption.TextAlign = ContentAlignment.MiddleCenter
      Else
        imgCaption.Visible = True
      End If
    End Set
  End Property

  Friend Property GuideLargeImage() As Image
    Get
      Return imgLarge.Image
    End Get
    Set(ByVal value As Image)
      imgLarge.Image = value
      If imgLarge.Image Is Nothing Then
        imgLarge.Visible = False
      Else
        imgLarge.Visible = True
      End If
    End Set
  End Property


  Friend Property GuideBackColor As System.Drawing.Color = SystemColors.Control
  Friend Property GuideSelectionColor As System.Drawing.Color = SystemColors.ControlDarkDark

  ''' <summary>
  ''' One pending bubble: Count both numbers the bubble and picks which DirectionBubbles entry shows
  ''' it.
  ''' </summary>
  Friend Structure DBShow
    Public Count As Integer
    Public text As String
    Public point As Point
    Public direction As GuideDirectionBubble_Form.pointDirectionEnum
  End Structure

  ''' <summary>
  ''' Names the target control and its container as strings, which showTooltips resolves with
  ''' Controls.Find each time it runs; toolbarButtonIdx is -1 when no index was given.
  ''' </summary>
  Public Structure GuideToolTipControl
    Public ctrl As String
    Public ParentForm As String
    Public toolbarButtonIdx As Integer
    Public tooltipText As String
  End Structure

  Public Sub New()
    MyBase.New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Read after InitializeComponent so the stored fonts are the designer values.
    GuideOriginalCaptionFont = lblCaption.Font
    GuideOriginalDescFont = lblDescription.Font
  End Sub

  Friend Sub Selectme(ByVal sel As Boolean, ByVal deselect As Boolean)
    If sel Then
      ' With children, the down arrow is shown and no bottom padding is used; without children,
      ' the arrow is hidden and its height is reserved as bottom padding instead.
      If GuideChildren.Count > 0 Then
        Me.imgDown.Visible = True
        Padding = New Padding(Padding.Left, Padding.Top, Padding.Right, 0)
      Else
        Me.imgDown.Visible = False
        Padding = New Padding(Padding.Left, Padding.Top, Padding.Right, imgDown.Height)
      End If

      Me.pnlBorder.BorderStyle = BorderStyle.FixedSingle
      Me.pnlBorder.BackColor = GuideSelectionColor
      Me.pnlContent.BackColor = GuideBackColor

      showTooltips()
    Else
      Me.pnlBorder.BackColor = GuideBackColor
      Me.pnlContent.BackColor = GuideBackColor
      ' Collapsed state: the bottom padding takes all the height except the caption. For example,
      ' Height 120, caption panel 30, top padding 3 and border padding 2 give 120-30-3-2-4 = 81.
      Padding = New Padding(Padding.Left, Padding.Top, Padding.Right, (Me.Height - Me.pnlCaption.Height - Padding.Top - pnlBorder.Padding.Top - 4))
      Me.imgDown.Visible = False
    End If

    ' Holding Shift outside EXE_Mode shows the item's ID in TextBox1.
    If My.Computer.Keyboard.ShiftKeyDown And Not EXE_Mode Then
      Me.TextBox1.Visible = True
      Me.TextBox1.Text = Me.ID
    Else
      Me.TextBox1.Visible = False
    End If

    mGuideSelected = sel
    If deselect Then
      ' Siblings are only deselected when the parent is a Panel, and they get deselect False so
      ' they do not walk the siblings again.
      If TypeOf (Me.Parent()) Is Panel Then
        For Each c As Control In Me.Parent.Controls
          If c Is Me Then
          Else
            If TypeOf (c) Is GuideItem_UC Then
              Dim po As GuideItem_UC = CType(c, GuideItem_UC)
              po.Selectme(False, False)
            End If
          End If
        Next
      End If
    End If
    RaiseEvent Selected(Me)
  End Sub

  Public Sub showTooltips()
    ' Numbers the bubbles from 1; it only goes up when a bubble is actually queued.
    Dim count As Integer = 1
    Dim isRight As Boolean = False
    ' When the scenario dock panel is docked left, bubbles are placed to the right of the
    ' formatting form and point left; otherwise they go left of the form.
    If FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left Then
      isRight = True
    End If

    Dim tipList As New List(Of DBShow)
    ' Assumed bubble width, used so that a bubble placed left of a form ends at the form's edge.
    Dim width As Integer = 220
    For Each ttc As GuideToolTipControl In GuidetooltipControls
      ' Entries whose ParentForm name starts with "tvw" are also searched on FORMGraphData.
      If ttc.ParentForm = FORMGraphData.Name Or ttc.ParentForm.StartsWith("tvw") Then
        Dim ctl() As Control = FORMGraphData.Controls.Find(ttc.ctrl, True)
        If ctl.Length > 0 Then
          Dim display_ctrl As Control = ctl(0)
          ' An entry with empty text only navigates: it switches to the graph list tab and selects
          ' the named tab page, and queues no bubble.
          If ttc.tooltipText = "" Then
            FORMMDIControls.MdiControlsGraph1.ShowFormatting(False)
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList
            If TypeOf (display_ctrl) Is DevExpress.XtraTab.XtraTabPage Then
              Dim xtp As DevExpress.XtraTab.XtraTabPage = CType(display_ctrl, DevExpress.XtraTab.XtraTabPage)
              If TypeOf ((CType(xtp, Control)).Parent) Is DevExpress.XtraTab.XtraTabControl Then
                CType(xtp.Parent, DevExpress.XtraTab.XtraTabControl).SelectedTabPage = xtp
              End If
            End If
          Else
            If display_ctrl.Visible Then
              Dim pt As Point = FORMGraphData.Location
              pt = LocationOnClient(display_ctrl, FORMGraphData)
              pt = display_ctrl.PointToScreen(New Point(0, 0))

              ' Only Y is kept from the control's screen position; X is taken from the edge of a
              ' form.
              If isRight Then
                pt.X = FORMGraphFormatting.PointToScreen(New Point(FORMGraphFormatting.Width, 0)).X + 5
              Else
                pt.X = FORMGraphData.PointToScreen(New Point(0, 0)).X - width
              End If

              ' Controls named with a "tvw" prefix get their bubble 20 pixels lower.
              If display_ctrl.Name.StartsWith("tvw") Then
                pt.Y = pt.Y + 20
              End If
              Dim xx As New DBShow
              xx.Count = count
              xx.text = ttc.tooltipText
              xx.point = pt
              If isRight Then
                xx.direction = GuideDirectionBubble_Form.pointDirectionEnum.LeftBottom
              Else
                xx.direction = GuideDirectionBubble_Form.pointDirectionEnum.RightBottom
              End If

              ' Inserting at index 0 stores the bubbles in reverse order of registration, so the
              ' last entry is shown first.
              tipList.Insert(0, xx)
              count += 1
            End If
          End If
        End If
      ElseIf ttc.ParentForm = FORMGraphFormatting.Name Then
        Dim ctl() As Control = FORMGraphFormatting.Controls.Find(ttc.ctrl, True)
        If ctl.Length > 0 Then
          Dim display_ctrl As Control = ctl(0)
          If ttc.tooltipText = "" Then
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList
            FORMMDIControls.MdiControlsGraph1.ShowFormatting(True)
            ' Pending messages are processed so the formatting view just shown is laid out before
            ' its tab page is selected.
            Application.DoEvents()
            If TypeOf (display_ctrl) Is DevExpress.XtraTab.XtraTabPage Then
              Dim xtp As DevExpress.XtraTab.XtraTabPage = CType(display_ctrl, DevExpress.XtraTab.XtraTabPage)
              If TypeOf ((CType(xtp, Control)).Parent) Is DevExpress.XtraTab.XtraTabControl Then
                CType(xtp.Parent, DevExpress.XtraTab.XtraTabControl).SelectedTabPage = xtp
              End If
            End If
          Else
            If display_ctrl.Visible Then
              Dim pt As Point = FORMGraphFormatting.Location
              If isRight Then
                pt.X = FORMGraphFormatting.PointToScreen(New Point(FORMGraphFormatting.Width, 0)).X + 5
              Else
                pt.X = FORMGraphFormatting.PointToScreen(New Point(0, 0)).X - width
              End If
              ' X comes from the edge of the formatting form, and Y lines up with the top of the
              ' control.
              pt.Y = display_ctrl.PointToScreen(New Point(0, 0)).Y
              Dim xx As New DBShow
              xx.Count = count
              xx.text = ttc.tooltipText
              xx.point = pt

              If isRight Then
                xx.direction = GuideDirectionBubble_Form.pointDirectionEnum.LeftBottom
              Else
                xx.direction = GuideDirectionBubble_Form.pointDirectionEnum.RightBottom
              End If

              tipList.Insert(0, xx)
              count += 1
            End If
          End If
        End If
      ElseIf ttc.ParentForm = FORMMDI.GraphList.Name Then
        Dim ctl() As Control = FORMMDI.GraphList.Controls.Find(ttc.ctrl, True)
        If ctl.Length > 0 Then
          Dim display_ctrl As Control = ctl(0)
          If ttc.tooltipText = "" Then
            FORMMDIControls.MdiControlsGraph1.ShowFormatting(False)
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList
            If TypeOf (display_ctrl) Is DevExpress.XtraTab.XtraTabPage Then
              Dim xtp As DevExpress.XtraTab.XtraTabPage = CType(display_ctrl, DevExpress.XtraTab.XtraTabPage)
              If TypeOf ((CType(xtp, Control)).Parent) Is DevExpress.XtraTab.XtraTabControl Then
                CType(xtp.Parent, DevExpress.XtraTab.XtraTabControl).SelectedTabPage = xtp
              End If
            End If
          Else
            If display_ctrl.Visible Then
              Dim pt As Point = FORMMDI.GraphList.PointToScreen(New Point(0, 0))

              ' Places the bubble inside the graph list near its top right: for a 600-pixel-wide
              ' list, X is left + 600 - 220 - 30 = left + 350, and Y is 50 pixels below the top.
              pt.X += FORMMDI.GraphList.Width - width - 30
              pt.Y += 50

              Dim xx As New DBShow
              xx.Count = count
              xx.text = ttc.tooltipText
              xx.point = pt
              xx.direction = GuideDirectionBubble_Form.pointDirectionEnum.None
              tipList.Insert(0, xx)
              count += 1
            End If
          End If
        End If
      ElseIf ttc.ParentForm.StartsWith("GraphTabber") Then
        ' Queued only when the tab headers are on the right and a graph exists; the bubble sits at
        ' FORMGraph's bottom edge, 266 pixels in from the right, pointing down.
        If FormGraphTabber.TabbedView1.DocumentGroupProperties.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right And FORMGraph.GraphExists Then

          Dim pt As Point = FORMGraph.PointToScreen(New Point(0, 0))

          pt.X += FORMGraph.Width - 266
          pt.Y += FORMGraph.Height

          Dim xx As New DBShow
          xx.Count = count
          xx.text = ttc.tooltipText
          xx.point = pt
          xx.direction = GuideDirectionBubble_Form.pointDirectionEnum.Down
          tipList.Insert(0, xx)
          count += 1
        End If
      ElseIf ttc.toolbarButtonIdx <> -1 Then

        Dim ctl() As Control = FORMGraph.Controls.Find(ttc.ctrl, True)
        If ctl.Length > 0 Then

        End If
      End If
    Next

    For Each tp As DBShow In tipList
      Try
        ' Each bubble is shown by the DirectionBubbles entry at Math.Abs(Count); any exception is
        ' swallowed so the remaining bubbles are still shown.
        Graph.FormGraphGuide.DirectionBubbles(Math.Abs(tp.Count)).ShowTip(tp.Count, tp.text, tp.point, tp.direction)
      Catch ex As Exception
      End Try
    Next
  End Sub

  ''' <summary>
  ''' Stores the control's name and the name of its container control; showTooltips compares that
  ''' container name with form names to decide where to search.
  ''' </summary>
  Public Function AddGuideTooltip(ByVal ctrl As Control, ByVal text As String, Optional ByVal toolbarbuttonIdx As Integer = -1) As GuideToolTipControl
    Dim tc As GuideToolTipControl
    tc.ctrl = ctrl.Name
    tc.ParentForm = CType(ctrl.GetContainerControl, Control).Name
    tc.tooltipText = text
    tc.toolbarButtonIdx = toolbarbuttonIdx
    GuidetooltipControls.Add(tc)
    Return tc

  End Function

  ''' <summary>
  ''' The overload for a toolbar Bar stores BarName and always records FORMGraph's name as the
  ''' parent.
  ''' </summary>
  Public Function AddGuideTooltip(ByVal ctrl As DevExpress.XtraBars.Bar, ByVal text As String, Optional ByVal toolbarbuttonIdx As Integer = -1) As GuideToolTipControl
    Dim tc As GuideToolTipControl
    tc.ctrl = ctrl.BarName
    tc.ParentForm = FORMGraph.Name
    tc.tooltipText = text
    tc.toolbarButtonIdx = toolbarbuttonIdx
    GuidetooltipControls.Add(tc)
    Return tc

  End Function

  ''' <summary>
  ''' Measures the caption text wrapped at the label width, then adds the label's top and bottom
  ''' padding and the border's top padding; the Graphics object is disposed before returning.
  ''' </summary>
  Friend Function GetCaptionHeight() As Integer
    Dim g As System.Drawing.Graphics
    g = lblCaption.CreateGraphics
    Dim h As Single
    h = g.MeasureString(lblCaption.Text, lblCaption.Font, lblCaption.Width).Height
    g.Dispose()
    Return CInt(h + lblCaption.Padding.Top + pnlBorder.Padding.Top + lblCaption.Padding.Bottom)
  End Function

  ''' <summary>
  ''' One handler covers every inner part, so a click anywhere on the item toggles it; setting False
  ''' runs Selectme first and only then raises DeSelected.
  ''' </summary>
  Private Sub lblCaption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCaption.Click, pnlContent.Click, imgCaption.Click, imgDown.Click, imgLarge.Click, _
  pnlBorder.Click, lblDescription.MouseClick
    RaiseEvent ItemPreClick(Me)
    If GuideSelected Then
      GuideSelected = False
      RaiseEvent DeSelected(Me)
    Else
      GuideSelected = True
    End If
    Me.Invalidate()

    RaiseEvent ItemClicked(Me)
  End Sub

  Private Sub imgDown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCaption.MouseEnter, pnlContent.MouseEnter, imgCaption.MouseEnter, imgDown.MouseEnter, imgLarge.MouseEnter, _
  pnlBorder.MouseEnter, lblDescription.MouseEnter
    Me.lblCaption.ForeColor = SystemColors.WindowText
    ' On hover the content is shown in a lighter shade of GuideBackColor; the leave handler
    ' restores the plain color.
    pnlContent.BackColor = ControlPaint.LightLight(GuideBackColor)
    Me.Cursor = Cursors.Hand
  End Sub

  Private Sub pnlContent_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContent.MouseLeave, lblCaption.MouseLeave, _
  pnlBorder.MouseLeave, imgDown.MouseLeave, imgCaption.MouseLeave, imgLarge.MouseLeave, lblDescription.MouseLeave
    Me.lblCaption.ForeColor = SystemColors.WindowText
    pnlContent.BackColor = GuideBackColor
    Me.Cursor = Cursors.Default
    ' Also clears any description tooltip shown while moving the mouse.
    ToolTip1.RemoveAll()
  End Sub


  Private Sub pnlContent_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlContent.MouseMove, lblCaption.MouseMove, _
  pnlBorder.MouseMove, imgDown.MouseMove, imgCaption.MouseMove, imgLarge.MouseMove, lblDescription.MouseMove
    Me.lblCaption.ForeColor = SystemColors.WindowText
    pnlContent.BackColor = ControlPaint.LightLight(GuideBackColor)
    Me.Cursor = Cursors.Hand
    If lblDescription.Visible Then
    Else
      ' Reached only when the description label is hidden, so the description text appears as a
      ' tooltip instead.
      ToolTip1.Show(Me.lblDescription.Text, lblDescription)
    End If
  End Sub

  ''' <summary>
  ''' Adds up Location offsets while walking up the parent chain. It stops after adding prnt's own
  ''' location, or at the first control that has no parent.
  ''' </summary>
  Private Function LocationOnClient(ByVal c As Control, ByVal prnt As Control) As Drawing.Point
    Dim pt As New Drawing.Point(0, 0)
    While c.Parent IsNot Nothing
      pt.Offset(c.Location)
      If c Is prnt Then Exit While
      c = c.Parent
    End While
    Return pt
  End Function

  Private Sub GuideItem_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me.rescaleMe()
  End Sub

  Public Sub rescaleMe()
    Try
      ' At the original width, the images, the original caption font and the description (when it
      ' has text) are restored, and the caption tooltip is cleared.
      If Me.Width = GuideOriginalWidth Then
        Me.imgCaption.SizeMode = PictureBoxSizeMode.CenterImage
        Me.imgDown.SizeMode = PictureBoxSizeMode.CenterImage
        Me.imgLarge.SizeMode = PictureBoxSizeMode.CenterImage

        Me.lblCaption.Font = GuideOriginalCaptionFont
        Me.imgCaption.Visible = Me.imgCaption.Image IsNot Nothing
        If lblDescription.Text = "" Then
          Me.lblDescription.Visible = False
          Me.imgLarge.Visible = False
        Else
          Me.lblDescription.Visible = True
          Me.imgLarge.Visible = True
          Me.imgLarge.BringToFront()
        End If
        Me.ToolTip1.SetToolTip(Me.lblCaption, "")
      Else
        If GuideOriginalCaptionFont Is Nothing Or GuideOriginalWidth = 0 Then Exit Sub

        ' Scales in proportion to width, with a minimum of 8. For example, a 9-point font at 200
        ' of 300 pixels gives 6, which is raised to 8; at 450 pixels it gives 13.5.
        Dim newSize As Single = GuideOriginalCaptionFont.Size * Me.Width / GuideOriginalWidth
        If newSize < 8 Then newSize = 8
        ' The old scaled font is disposed only after the label holds the new one.
        Dim oldScaledFont As Font = mScaledCaptionFont
        mScaledCaptionFont = New Font(GuideOriginalCaptionFont.Name, newSize)
        Me.lblCaption.Font = mScaledCaptionFont
        If oldScaledFont IsNot Nothing Then oldScaledFont.Dispose()
        Me.imgLarge.Visible = False
        Me.imgCaption.Visible = False
        Me.lblDescription.Visible = False
        ' In the compact layout the hidden description becomes the caption's tooltip.
        Me.ToolTip1.SetToolTip(Me.lblCaption, Me.lblDescription.Text)
        ToolTip1.BackColor = Color.White

      End If
    Catch ex As Exception
    End Try
  End Sub


  Private Sub GuideItem_VisibleChanged(sender As Object, e As System.EventArgs) Handles MyBase.VisibleChanged
    ' Rescaling also runs when visibility changes, not only when the size changes.
    rescaleMe()
  End Sub


  Private Sub GuideItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Runs at Load, after New has already stored the original fonts, so rescaleMe restores the
    ' fonts captured in New.
    SetFonts(Me)
  End Sub


End Class
