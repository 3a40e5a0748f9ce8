''' <summary>
''' A Panel that collapses to a header strip and expands back to a remembered height, plus shared
''' helpers that lay out three such panels and two splitters in one container. Setting IsExpanded,
''' from code or from a click on the header strip, swaps the button image. ChangeView then resizes
''' the panel, raises PanelContracted or PanelExpanded, and calls SetHeader to re-place the header
''' and its 2-pixel underline label. OnSizeChanged keeps mExpandedHeight in step with resizing while
''' the panel is expanded, so the next expansion returns to the last expanded size. For the
''' three-panel layout, SetupPanels wires each child panel's events to panelSized, which finds
''' panels and splitters by the digits in their names through GetControls and re-docks them for the
''' current pattern of expanded and collapsed panels.
''' </summary>
Public Class AFTPanelXpand
    Inherits System.Windows.Forms.Panel

#Region " Instance Variable(s) "

    ''' <summary>
    ''' Raised by ChangeView after the panel has shrunk to HeaderHeight. The argument is the panel
    ''' itself, so one handler can serve several panels, as SetupPanels does.
    ''' </summary>
    Public Event PanelContracted(ByVal p As AFTPanelXpand)
    Public Event PanelExpanded(ByVal p As AFTPanelXpand)

    ''' <summary>
    ''' Header strip that holds mCommand. It is docked Top and kept at the back of the z-order so it
    ''' docks before the other children.
    ''' </summary>
    Private mHeaderBar As New System.Windows.Forms.ToolStrip
    Private mCommand As New System.Windows.Forms.ToolStripButton
    Private mBorderColor As Drawing.Color
    Private mHeightMax As Integer = 0
    ''' <summary>
    ''' Kept because ChangeView clears the MinimumSize height to 0 to collapse, and needs this value
    ''' to restore the minimum on expansion.
    ''' </summary>
    Private mHeightMin As Integer = 0
    ''' <summary>
    ''' Two-pixel label that SetHeader lays along the bottom edge of the header strip as a divider
    ''' line.
    ''' </summary>
    Private mLabel As New Label
    Private mCaption As String
    Private mHeaderHeight As Integer = 25
    Private mIsExpanded As Boolean
    Private mHasHeader As Boolean
    Private mExpandedImage As System.Drawing.Image
    Private mCollapsedImage As System.Drawing.Image
    ''' <summary>
    ''' Height to restore on expansion. OnSizeChanged overwrites it on every resize while expanded,
    ''' and ChangeView saves it before collapsing.
    ''' </summary>
    Private mExpandedHeight As Integer
    Private mFillHeaderWithButton As Boolean
    ''' <summary>
    ''' State last applied by ChangeView. It stops a repeated collapse from saving the header height
    ''' as the expanded height.
    ''' </summary>
    Private mShownExpanded As Boolean
#End Region

#Region " Subs and Functions "
    ''' <summary>
    ''' Builds the header strip and underline label, then sets the initial state. The property
    ''' assignments at the end run ChangeView and SetHeader, so they must come after the child
    ''' controls exist.
    ''' </summary>
    Sub New()
        mLabel.AutoSize = False
        mLabel.Height = 2
        Me.Controls.Add(mLabel)
        mHeaderBar.AutoSize = False
        mHeaderBar.LayoutStyle = ToolStripLayoutStyle.Table
        mHeaderBar.ImageScalingSize = New System.Drawing.Size(16, 16)
        mHeaderBar.Name = "ToolStrip1"
        mHeaderBar.TabIndex = 1
        mHeaderBar.Text = "ToolStrip1"
        mHeaderBar.Items.Add(Me.mCommand)
        mHeaderBar.Location = New Point(0, 0)
        mHeaderBar.RenderMode = Windows.Forms.ToolStripRenderMode.System
        mHeaderBar.GripStyle = ToolStripGripStyle.Hidden
        mHeaderBar.Dock = DockStyle.Top
        mHeaderBar.SendToBack()
        mHeaderBar.Visible = True
        mCommand.AutoSize = False
        mCommand.DisplayStyle = ToolStripItemDisplayStyle.Image
        mCommand.ImageTransparentColor = System.Drawing.Color.Magenta
        mCommand.Name = "ToolStripButton1"
        mCommand.Size = New System.Drawing.Size(30, 30)
        mCommand.Text = "ToolStripButton1"
        mCommand.AutoSize = True
        mCommand.Size = New Drawing.Size(20, 20)
        ' Any click on the header strip toggles IsExpanded through ToolBarClick.
        AddHandler (mHeaderBar.Click), AddressOf ToolBarClick
        mCaption = "AFTPanelXpand"

        Me.Controls.Add(mHeaderBar)
        Me.Name = "AFTPanelXPand"

        Me.Size = New System.Drawing.Size(208, 150)

        BorderColor = SystemColors.ControlDark
        Me.Text = "AFTPanelXPand"
        ' Set before IsExpanded, because ChangeView and SetHeader size the header from it.
        Me.HeaderHeight = 25
        Me.IsExpanded = True
        ' Expanding above sized the panel to mExpandedHeight, which was still 0. Because the panel
        ' is now expanded, OnSizeChanged records 150 as the height to restore.
        Me.Height = 150
        Me.Invalidate()
    End Sub

#End Region

#Region " Property Procedures "

    Public ReadOnly Property HeaderBar() As ToolStrip
        Get
            Return mHeaderBar
        End Get
    End Property
    Public ReadOnly Property Command() As ToolStripButton
        Get
            Return mCommand
        End Get
    End Property

    <System.ComponentModel.Description("Color of the border displayed around control and panel window."), System.ComponentModel.Category("_AFT")> Public Property BorderColor() As Drawing.Color
        Get
            Return mBorderColor
        End Get
        Set(ByVal Value As Drawing.Color)
            mBorderColor = Value
        End Set
    End Property


    <System.ComponentModel.Category("_AFT")> Public Property BorderTop() As Boolean
        Get
            Return _BorderTop
        End Get
        Set(ByVal value As Boolean)
            _BorderTop = value
        End Set
    End Property
    Private _BorderTop As Boolean

    <System.ComponentModel.Category("_AFT")> Public Property BorderBottom() As Boolean
        Get
            Return _BorderBottom
        End Get
        Set(ByVal value As Boolean)
            _BorderBottom = value
        End Set
    End Property
    Private _BorderBottom As Boolean

    <System.ComponentModel.Category("_AFT")> Public Property BorderLeft() As Boolean
        Get
            Return _BorderLeft
        End Get
        Set(ByVal value As Boolean)
            _BorderLeft = value
        End Set
    End Property
    Private _BorderLeft As Boolean

    <System.ComponentModel.Category("_AFT")> Public Property BorderRight() As Boolean
        Get
            Return _BorderRight
        End Get
        Set(ByVal value As Boolean)
            _BorderRight = value
        End Set
    End Property
    Private _BorderRight As Boolean

    <System.ComponentModel.Category("_AFT")> Public Property BorderUnderHeader() As Boolean
        Get
            Return _BorderUnderHeader
        End Get
        Set(ByVal value As Boolean)
            _BorderUnderHeader = value
        End Set
    End Property
    Private _BorderUnderHeader As Boolean

    ''' <summary>
    ''' Reads and writes only the height part of MaximumSize and keeps its width.
    ''' </summary>
    <System.ComponentModel.Description("Maximum Height."), System.ComponentModel.Category("_AFT")> Public Property HeightMax() As Integer
        Get
            Return Me.MaximumSize.Height
        End Get
        Set(ByVal Value As Integer)
            Me.MaximumSize = New Drawing.Size(Me.MaximumSize.Width, Value)
            mHeightMax = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the value in mHeightMin as well, so ChangeView can restore it after a collapse resets
    ''' the minimum to 0.
    ''' </summary>
    <System.ComponentModel.Description("Maximum Height."), System.ComponentModel.Category("_AFT")> Public Property HeightMin() As Integer
        Get
            Return Me.MinimumSize.Height
        End Get
        Set(ByVal Value As Integer)
            Me.MinimumSize = New Drawing.Size(Me.MinimumSize.Width, Value)
            mHeightMin = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by ChangeView. A collapsed panel docks Top at header height, and an expanded panel
    ''' docks Fill, taking the container's remaining space instead of mExpandedHeight.
    ''' </summary>
    <System.ComponentModel.Description("Expand to Fill Container"), System.ComponentModel.Category("_AFT")> Public Property ExpandToFillContainer() As Boolean
        Get
            Return _ExpandToFillContainer
        End Get
        Set(ByVal value As Boolean)
            _ExpandToFillContainer = value
        End Set
    End Property
    Private _ExpandToFillContainer As Boolean

    ''' <summary>
    ''' Also becomes the button's text, and SetHeader reapplies it on every layout pass.
    ''' </summary>
    <System.ComponentModel.Description("Text that is displayed as caption in text area."), System.ComponentModel.Category("_AFT")> Public Property Caption() As String
        Get
            Caption = mCaption
        End Get
        Set(ByVal Value As String)
            mCaption = Value
            mCommand.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Also the height the panel shrinks to when collapsed. SetHeader later makes the strip 2
    ''' pixels shorter unless FillHeaderWithButton is on.
    ''' </summary>
    <System.ComponentModel.Description("Height of the area where text is displayed."), System.ComponentModel.Category("_AFT")> Public Property HeaderHeight() As Integer
        Get
            HeaderHeight = mHeaderHeight
        End Get
        Set(ByVal Value As Integer)
            mHeaderBar.Height = Value
            mHeaderHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting it, even to the current value, updates the button image and runs the full ChangeView
    ''' pass, raising PanelExpanded or PanelContracted.
    ''' </summary>
    <System.ComponentModel.Description("Is the panel visible...Expanded or Contracted."), System.ComponentModel.Category("_AFT")> Public Property IsExpanded() As Boolean
        Get
            IsExpanded = mIsExpanded
        End Get
        Set(ByVal Value As Boolean)
            ' Shows text only when the image for the new state is Nothing.
            If Value Then
                If ExpandedImage Is Nothing Then
                    Command.DisplayStyle = ToolStripItemDisplayStyle.Text
                Else
                    Command.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    Command.Image = ExpandedImage
                End If
            Else
                If CollapsedImage Is Nothing Then
                    Command.DisplayStyle = ToolStripItemDisplayStyle.Text
                Else
                    Command.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    Command.Image = CollapsedImage
                End If

            End If
            mIsExpanded = Value
            ChangeView()
        End Set
    End Property

    ''' <summary>
    ''' Switches between a full-width docked header and a small floating toggle button, then reruns
    ''' ChangeView, which raises the expand or contract event again.
    ''' </summary>
    <System.ComponentModel.Description("Is the panel visible...Expanded or Contracted."), System.ComponentModel.Category("_AFT")> Public Property HasHeader() As Boolean
        Get
            HasHeader = mHasHeader
        End Get
        Set(ByVal Value As Boolean)
            mHasHeader = Value
            SetHeader(mHasHeader)
            ChangeView()
        End Set
    End Property

    ''' <summary>
    ''' Places the header strip, button and underline label for the current mode. It runs from
    ''' ChangeView, from HasHeader and on every OnSizeChanged.
    ''' </summary>
    Sub SetHeader(Header As Boolean)
        If Header Then
            HeaderBar.Dock = DockStyle.Top
            ' WinForms docks controls from the back of the z-order, so this strip takes the top
            ' edge before any other docked child.
            HeaderBar.SendToBack()
            mCommand.Text = mCaption
            mCommand.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            HeaderBar.BackColor = Me.BackColor
            ' With the default HeaderHeight of 25 the strip is 23 pixels tall, and the underline
            ' occupies rows 21 and 22.
            HeaderBar.Height = HeaderHeight - 2
        Else
            ' Without a header the strip shrinks to a small button at the panel's padding origin,
            ' drawn in front of the content.
            mHeaderBar.Size = New Size(22, 21)
            mHeaderBar.BackColor = Drawing.Color.Transparent
            mHeaderBar.BringToFront()
            HeaderBar.Location = New Point(Padding.Left, Padding.Top)
            mCommand.Text = mCaption
            ' When expanded, the strip floats undocked with an image only. When collapsed, it
            ' docks Top again and shows the caption, so the thin panel still has a label.
            If Me.mIsExpanded Then
                mCommand.DisplayStyle = ToolStripItemDisplayStyle.Image
                mHeaderBar.Dock = DockStyle.None
            Else
                mCommand.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                mHeaderBar.Dock = DockStyle.Top
            End If
        End If

        ' This setting is read only here, so a change takes effect on the next resize or state
        ' change.
        If mFillHeaderWithButton Then
            mCommand.AutoSize = False
            mHeaderBar.Height = HeaderHeight
            mCommand.Width = Me.Width - 2
            mCommand.Height = mHeaderBar.Height
            mCommand.TextAlign = Drawing.ContentAlignment.MiddleLeft
            mCommand.ImageAlign = Drawing.ContentAlignment.MiddleLeft
            mCommand.Margin = New Padding(0, 0, 0, 0)
            mHeaderBar.BackColor = SystemColors.ControlLight
        End If

        ' The underline spans the whole panel when the strip is docked, otherwise only the
        ' floating strip.
        If mHeaderBar.Dock = DockStyle.Top Then
            mLabel.Width = Me.Width
        Else
            mLabel.Width = mHeaderBar.Width
        End If
        mLabel.Left = mHeaderBar.Left
        mLabel.Top = mHeaderBar.Top + mHeaderBar.Height - 2
        mLabel.BringToFront()
    End Sub

    <System.ComponentModel.Description("Image used to denote expand command."), System.ComponentModel.Category("_AFT")> Public Property ExpandedImage() As System.Drawing.Image
        Get
            Return mExpandedImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            mExpandedImage = value
            ' Reassigning IsExpanded to itself refreshes the button image, which also runs
            ' ChangeView and raises the current state's event.
            IsExpanded = mIsExpanded
        End Set
    End Property

    <System.ComponentModel.Description("Image used to denote contract command."), System.ComponentModel.Category("_AFT")> Public Property CollapsedImage() As System.Drawing.Image
        Get
            Return mCollapsedImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            mCollapsedImage = value
            ' Same refresh as ExpandedImage, with the same side effects.
            IsExpanded = mIsExpanded
        End Set
    End Property

    ''' <summary>
    ''' A value set while expanded is overwritten by the next resize. A value set while collapsed is
    ''' the height used on the next expansion.
    ''' </summary>
    <System.ComponentModel.Category("_AFT")> Public Property ExpandedHeight() As Integer
        Get
            Return mExpandedHeight
        End Get
        Set(ByVal value As Integer)
            mExpandedHeight = value
        End Set
    End Property

    <System.ComponentModel.Description("Display entire header as clickable button with fill color."), System.ComponentModel.Category("_AFT")> Public Property FillHeaderWithButton() As Boolean
        Get
            Return mFillHeaderWithButton
        End Get
        Set(ByVal value As Boolean)
            mFillHeaderWithButton = value
        End Set
    End Property

#End Region

#Region " Event Trapping Procedures "

    ''' <summary>
    ''' Draws the enabled border edges in BorderColor, with the bottom edge only while expanded. The
    ''' right and bottom lines sit at Width-1 and Height-1 so they fall inside the client area.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Using borderPen As New System.Drawing.Pen(BorderColor)
            If BorderTop Then e.Graphics.DrawLine(borderPen, 0, 0, Me.Width, 0)
            If BorderLeft Then e.Graphics.DrawLine(borderPen, 0, 0, 0, Me.Height)
            If BorderRight Then e.Graphics.DrawLine(borderPen, Me.Width - 1, 0, Me.Width - 1, Me.Height)
            If mIsExpanded Then
                If BorderBottom Then e.Graphics.DrawLine(borderPen, 0, Me.Height - 1, Me.Width, Me.Height - 1)
            End If
        End Using
    End Sub
    Private Sub CommandClick(ByVal sender As Object, ByVal e As System.EventArgs)
        IsExpanded = Not (IsExpanded)
    End Sub
    Private Sub ToolBarClick(ByVal sender As Object, ByVal e As System.EventArgs)
        IsExpanded = Not (IsExpanded)
    End Sub
    ''' <summary>
    ''' While expanded, any resize, including a splitter drag, becomes the height to restore. During
    ''' a collapse mIsExpanded is already False, so the header height is not saved.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        If mIsExpanded Then
            mExpandedHeight = Me.Height
            Me.Invalidate()

        End If
        ' Redone on every resize because the underline and filled-button widths follow the panel
        ' width.
        SetHeader(mHasHeader)
    End Sub
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)

        ' Each new child lands in front of the header, so the header is sent back again to keep
        ' docking first at the top.
        mHeaderBar.SendToBack()
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
    End Sub
    ''' <summary>
    ''' Applies the stored mIsExpanded to size and docking. The events fire after Height has
    ''' changed, so handlers such as panelSized see the new height.
    ''' </summary>
    Private Sub ChangeView()
        If Not (IsExpanded) Then

            ' Saves the height only when leaving the expanded state. Collapsing twice keeps the
            ' first saved value, for example 150 rather than the header's 25.
            If mShownExpanded Then mExpandedHeight = Me.Height

            ' Dropping the minimum to 0 lets the panel shrink to HeaderHeight even when that is
            ' below HeightMin.
            Me.MinimumSize = New Drawing.Size(Me.MinimumSize.Width, 0)

            ' Docking is switched to Top before shrinking, because a Fill-docked panel would
            ' ignore Height.
            If ExpandToFillContainer Then Me.Dock = DockStyle.Top
            Me.Height = HeaderHeight

            RaiseEvent PanelContracted(Me)
        Else
            ' Height is restored before the minimum is reapplied. With ExpandToFillContainer the
            ' minimum stays at 0 and Fill docking decides the size.
            Me.Height = mExpandedHeight
            If ExpandToFillContainer Then
                Me.Dock = DockStyle.Fill
            Else

                Me.MinimumSize = New Drawing.Size(Me.MinimumSize.Width, mHeightMin)
            End If
            RaiseEvent PanelExpanded(Me)
        End If
        ' The next collapse uses this to tell whether the current height is an expanded one.
        mShownExpanded = mIsExpanded
        SetHeader(mHasHeader)
        Me.Invalidate()
    End Sub
#End Region

#Region " Subs and Functions "

    Private Sub Expand()
        IsExpanded = True
    End Sub
    Private Sub Contract()
        IsExpanded = False
    End Sub

#End Region

#Region "Shared Subs & Functions"

    ''' <summary>
    ''' Setup a container with Expandable Control in the SizeChanged EventHandler
    ''' </summary>
    ''' <param name="p">Parent Control container (usually a form)</param>
    ''' <remarks></remarks>
    Public Shared Sub SetupPanels(p As Control)

        ' Only direct children are wired. Each call adds another subscription, so calling it twice
        ' makes panelSized run twice per event.
        For Each c As Control In p.Controls
            If TypeOf (c) Is AFTPanelXpand Then
                AddHandler DirectCast(c, AFTPanelXpand).PanelContracted, AddressOf panelSized
                AddHandler DirectCast(c, AFTPanelXpand).PanelExpanded, AddressOf panelSized
            End If

        Next
    End Sub


    ''' <summary>
    ''' If all three panels are expanded, collapses all of them. Any other mix expands all three and
    ''' gives each a third of the container height. With SetupPanels wiring in place, each
    ''' IsExpanded assignment runs panelSized before the next line.
    ''' </summary>
    Public Shared Sub ExpandOrCollpase(p As Control)
        Dim p1, p2, p3 As AFTPanelXpand
        Dim s1, s2 As System.Windows.Forms.Splitter

        ' Needs panels whose names contain 1, 2 and 3. A missing panel stays Nothing, and the
        ' first property access on it throws NullReferenceException.
        GetControls(p, p1, p2, p3, s1, s2)

        If p1.IsExpanded And p2.IsExpanded And p3.IsExpanded Then
            p1.IsExpanded = False
            p2.IsExpanded = False
            p3.IsExpanded = False
        Else
            p1.IsExpanded = True
            p2.IsExpanded = True
            p3.IsExpanded = True
            ' p.Height / 3 is a Double that is rounded to Integer on assignment, so 301 / 3 gives
            ' 100.
            p1.Height = p.Height / 3
            p2.Height = p.Height / 3
            p3.Height = p.Height / 3
        End If

    End Sub

    ''' <summary>
    ''' With IgnoreCollapsed, expands any collapsed panel and splits the container into thirds.
    ''' Otherwise it leaves collapsed panels alone and resizes only the expanded ones.
    ''' </summary>
    Public Shared Sub ExpandAllPanels(p As Control, IgnoreCollapsed As Boolean)
        Dim p1, p2, p3 As AFTPanelXpand
        Dim s1, s2 As System.Windows.Forms.Splitter

        GetControls(p, p1, p2, p3, s1, s2)
        If IgnoreCollapsed Then
            If Not (p1.IsExpanded) Then p1.IsExpanded = True
            If Not (p2.IsExpanded) Then p2.IsExpanded = True
            If Not (p3.IsExpanded) Then p3.IsExpanded = True
            p1.Height = p.Height / 3
            p2.Height = p.Height / 3
            p3.Height = p.Height / 3

        Else
            ' Counts the collapsed panels. None gives thirds. One gives each of the two expanded
            ' panels half, so at 300 pixels with p2 collapsed, p1 and p3 get 150 each. Two or
            ' three collapsed leave all sizes unchanged.
            Dim expand As Integer

            If Not (p1.IsExpanded) Then expand += 1
            If Not (p2.IsExpanded) Then expand += 1
            If Not (p3.IsExpanded) Then expand += 1
            Select Case expand
                Case 0
                    p1.Height = p.Height / 3
                    p2.Height = p.Height / 3
                    p3.Height = p.Height / 3


                Case 1
                    If p1.IsExpanded Then p1.Height = p.Height / 2
                    If p2.IsExpanded Then p2.Height = p.Height / 2
                    If p3.IsExpanded Then p3.Height = p.Height / 2
                Case 2

                Case 3
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Sorts the direct children of p into the ByRef slots by type and by the first of the digits
    ''' 1, 2, 3 found in the name, tested in that order. A panel named with both 1 and 2 goes to p1.
    ''' A later match replaces an earlier one, and a slot with no match keeps the value passed in.
    ''' </summary>
    Public Shared Sub GetControls(ByRef p As Control, ByRef p1 As AFTPanelXpand, ByRef p2 As AFTPanelXpand, ByRef p3 As AFTPanelXpand, ByRef s1 As System.Windows.Forms.Splitter, ByRef s2 As System.Windows.Forms.Splitter)

        For Each c As Control In p.Controls

            If TypeOf (c) Is AFTPanelXpand Then
                If c.Name.Contains("1") Then
                    p1 = DirectCast(c, AFTPanelXpand)
                ElseIf c.Name.Contains("2") Then
                    p2 = DirectCast(c, AFTPanelXpand)
                ElseIf c.Name.Contains("3") Then
                    p3 = DirectCast(c, AFTPanelXpand)
                End If

            ElseIf TypeOf (c) Is System.Windows.Forms.Splitter Then
                If c.Name.Contains("1") Then
                    s1 = DirectCast(c, System.Windows.Forms.Splitter)
                ElseIf c.Name.Contains("2") Then
                    s2 = DirectCast(c, System.Windows.Forms.Splitter)

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Re-docks the three panels and two splitters for the current expanded pattern. It runs from a
    ''' panel's PanelExpanded or PanelContracted event, after that panel has already resized.
    ''' </summary>
    Public Shared Sub panelSized(p As AFTPanelXpand)
        Dim p1, p2, p3 As AFTPanelXpand
        Dim s1, s2 As System.Windows.Forms.Splitter
        ' Suspending layout makes the many Dock and z-order changes below lay out once. p must
        ' have a parent that holds all five named controls.
        p.Parent.SuspendLayout()


        Dim mode As Integer = 0
        GetControls(p.Parent, p1, p2, p3, s1, s2)
        ' Boolean.ToString gives True or False, so the upper-cased key spells the states of panels
        ' 1, 2 and 3 in order. For example, it is TRUEFALSETRUE when only p2 is collapsed.
        Select Case (p1.IsExpanded.ToString + p2.IsExpanded.ToString + p3.IsExpanded.ToString).ToUpper()
            Case "TRUETRUETRUE"
                ' Only the sizes are reset and both splitters enabled here. The Dock settings left
                ' by the previous case remain.
                ExpandAllPanels(p.Parent, False)
                s1.Enabled = True
                s2.Enabled = True
            Case "TRUETRUEFALSE" '(1) Expand 1 &2, contract 3 
                ' In each case, Top-docked controls are brought to front in top-to-bottom order
                ' and Bottom-docked ones are sent to back, because docking proceeds from the back
                ' of the z-order. Any Fill panel ends at the front and takes the space left over.
                p1.Dock = DockStyle.Top
                p1.BringToFront()
                s1.Enabled = True
                s1.Dock = DockStyle.Top
                s1.BringToFront()
                p2.Dock = DockStyle.Fill
                p2.BringToFront()
                s2.Dock = DockStyle.Bottom
                ' s2 is disabled because it borders p3, which stays collapsed at the bottom.
                s2.Enabled = False
                s2.SendToBack()
                p3.Dock = DockStyle.Bottom
                p3.SendToBack()
                mode = 2
            Case "TRUEFALSEFALSE"
                ' Only p1 is expanded, so it fills the container. The other four stack at the
                ' bottom with p3 lowest, and both splitters are disabled.
                p1.Dock = DockStyle.Fill
                p1.BringToFront()
                s1.Enabled = False
                s1.Dock = DockStyle.Bottom
                s1.SendToBack()
                p2.Dock = DockStyle.Bottom
                p2.SendToBack()
                s2.Enabled = False
                s2.Dock = DockStyle.Bottom
                s2.SendToBack()
                p3.Dock = DockStyle.Bottom
                p3.SendToBack()
                mode = 1
            Case "TRUEFALSETRUE"
                p1.Dock = DockStyle.Top
                p1.BringToFront()
                s1.Enabled = True
                s1.Dock = DockStyle.Top
                s1.BringToFront()
                p2.Dock = DockStyle.Top
                p2.BringToFront()
                s2.Enabled = False
                s2.Dock = DockStyle.Top
                s2.BringToFront()
                p3.Dock = DockStyle.Fill
                p3.BringToFront()
                mode = 2
            Case "FALSETRUETRUE"
                p1.Dock = DockStyle.Top
                p1.BringToFront()
                s1.Enabled = False
                s1.Dock = DockStyle.Top
                s1.BringToFront()
                p2.Dock = DockStyle.Top
                p2.BringToFront()
                s2.Enabled = True
                s2.Dock = DockStyle.Top
                s2.BringToFront()
                p3.Dock = DockStyle.Fill
                p3.BringToFront()
                mode = 2
            Case "FALSETRUEFALSE"
                p1.Dock = DockStyle.Top
                p1.BringToFront()
                s1.Enabled = False
                s1.Dock = DockStyle.Top
                s1.BringToFront()
                p2.Dock = DockStyle.Fill
                p2.BringToFront()
                s2.Enabled = False
                s2.Dock = DockStyle.Bottom
                s2.SendToBack()
                p3.Dock = DockStyle.Bottom
                p3.SendToBack()
                mode = 1
            Case "FALSEFALSETRUE"
                p1.Dock = DockStyle.Top
                p1.BringToFront()
                s1.Enabled = False
                s1.Dock = DockStyle.Top
                s1.BringToFront()
                p2.Dock = DockStyle.Top
                p2.BringToFront()
                s2.Enabled = False
                s2.Dock = DockStyle.Top
                s2.BringToFront()
                p3.Dock = DockStyle.Fill
                p3.BringToFront()
                mode = 1
            Case "FALSEFALSEFALSE"
                p1.Dock = DockStyle.Top
                p1.BringToFront()
                s1.Enabled = False
                s1.Dock = DockStyle.Top
                s1.BringToFront()
                p2.Dock = DockStyle.Top
                p2.BringToFront()
                s2.Enabled = False
                s2.Dock = DockStyle.Top
                s2.BringToFront()
                ' All three collapsed panels stack at the top at header height, leaving empty
                ' space below.
                p3.Dock = DockStyle.Top
                p3.BringToFront()
                mode = 1
            Case Else

        End Select
        ' Passing True performs the pending layout at once, so the new docking takes effect.
        p.Parent.ResumeLayout(True)
    End Sub


#End Region

End Class
