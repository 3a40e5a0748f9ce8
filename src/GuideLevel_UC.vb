''' <summary>
''' A single row of a guide. Its tiles (GuideItem_UC) are docked in pnlItems and its umbrella
''' headers in pnl0, and each carries an integer path. AddUmbrella and AddGuideItem create hidden
''' tiles and link each item to its parent umbrella or item. ShowPathStart then reveals the tiles
''' whose path is in a given set, and ShowPath reveals a chosen item's children. Selecting an item
''' in this row resets every level in GuideLevelChildren through Initialize and shows the item's
''' children in the first of them. Deselecting re-shows the siblings under the item's parent, and
''' item clicks are re-raised as this control's own events.
''' </summary>
Friend Class GuideLevel_UC
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Every umbrella and item created here is tracked in these lists so GuideClear can dispose
    ''' them and the show and initialize passes can walk them.
    ''' </summary>
    Friend GuideUmbrellas As New List(Of GuideUmbrella_UC)
    Friend GuideItems As New List(Of GuideItem_UC)
    Friend Event ItemClicked(ByVal item As GuideItem_UC)
    Friend Event ItemPreClick(ByVal item As GuideItem_UC)
    Dim mGuideUmbrella As Boolean
    Dim mGuideLevelCaption As String
    ''' <summary>
    ''' Setting this hides pnl0 at once. The Layout handler then makes it visible again on the next
    ''' layout if the value is True.
    ''' </summary>
    Friend Property GuideUmbrella As Boolean
        Get
            Return mGuideUmbrella
        End Get
        Set(value As Boolean)
            mGuideUmbrella = value
            pnl0.Visible = False
        End Set
    End Property
    Friend Property GuideLevelCaption As String
        Get
            Return mGuideLevelCaption
        End Get

        Set(value As String)
            mGuideLevelCaption = value
        End Set
    End Property
    Friend Property GuideBackColor As Color = SystemColors.Control
    Friend Property GuideSelectionColor As Color = SystemColors.Control
    Friend Property GuideCaptionFontSize As Integer = 14
    Friend Property GuideOriginalHeight As Integer = -1
    Friend Property GuideTileWidth As Integer = 200
    ''' <summary>
    ''' When True, the show passes set each tile's bottom padding to the height of its imgDown
    ''' image, reserving room below the tile.
    ''' </summary>
    Friend Property GuideKeepExpandedonInitialize As Boolean
    ''' <summary>
    ''' With right docking each new tile is sent to the back, and with left docking it is brought to
    ''' the front. WinForms docks in reverse z-order, so in both modes tiles appear across the row
    ''' in the order they were added.
    ''' </summary>
    Friend Property DockPanelsRight As Boolean
    Friend Property GuideLevelChildren As New List(Of GuideLevel_UC)
    ''' <summary>
    ''' Tiles are first removed from both panels and then disposed. Child levels are only dropped
    ''' from the list, not disposed.
    ''' </summary>
    Friend Sub GuideClear()
        pnl0.Controls.Clear()
        pnlItems.Controls.Clear()
        For Each GI As GuideItem_UC In GuideItems
            GI.Dispose()
        Next
        For Each UB As GuideUmbrella_UC In GuideUmbrellas
            UB.Dispose()
        Next
        GuideItems.Clear()
        GuideUmbrellas.Clear()
        GuideLevelChildren.Clear()
    End Sub
    Friend Sub GuideAdd(ByVal umbrella As GuideUmbrella_UC)
        pnl0.Controls.Add(umbrella)
    End Sub
    ''' <summary>
    ''' The width is the tile width times the multiplier, for example 200 × 3 = 600. That value is
    ''' also stored as the umbrella's original width. The umbrella starts hidden until ShowPathStart
    ''' matches its path.
    ''' </summary>
    Public Function AddUmbrella(ByVal Path As Integer, ByVal Caption As String, ByVal WidthMultipler As Integer) As GuideUmbrella_UC
        Dim UB As New GuideUmbrella_UC
        With UB
            .Visible = False
            .GuidePath = Path
            .GuideCaption = Caption
            .GuideWidthMultiplier = WidthMultipler
            .Width = (GuideTileWidth * WidthMultipler)
            .GuideOriginalWidth = (GuideTileWidth * WidthMultipler)
            pnl0.Controls.Add(UB)
            If DockPanelsRight Then
                .Dock = DockStyle.Right
                .SendToBack()
            Else
                .Dock = DockStyle.Left
                .BringToFront()
            End If
        End With
        GuideUmbrellas.Add(UB)
        Return UB
    End Function
    ''' <summary>
    ''' Builds the tile through the four-argument overload, then adds the images and description.
    ''' </summary>
    Public Function AddGuideItem(ByVal ID As String, ByVal Path As Integer, ByVal Caption As String, ByVal Parent As UserControl, ByVal LabelImage As Image, ByVal LargeImage As Image, ByVal Description As String) As GuideItem_UC
        Dim GI As GuideItem_UC = AddGuideItem(ID, Path, Caption, Parent)
        GI.GuideCaptionImage = LabelImage
        GI.GuideLargeImage = LargeImage
        GI.GuideDescription = Description
        Return GI
    End Function
    ''' <summary>
    ''' Parent must be an umbrella or an item, otherwise the DirectCast fails. Only items under
    ''' another item get a GuideParent, so deselecting an item that sits under an umbrella shows
    ''' nothing.
    ''' </summary>
    Public Function AddGuideItem(ByVal ID As String, ByVal Path As Integer, ByVal Caption As String, ByVal Parent As UserControl) As GuideItem_UC
        Dim GI As New GuideItem_UC
        With GI
            .Visible = False
            .GuidePath = Path
            .GuideCaption = Caption
            .Width = GuideTileWidth
            .GuideOriginalWidth = GuideTileWidth
            ' The caption font keeps the label's family but uses GuideCaptionFontSize.
            .GuideOriginalCaptionFont = New Font(.lblCaption.Font.FontFamily, GuideCaptionFontSize)
            .GuideDescription = ""
            .ID = ID
            pnlItems.Controls.Add(GI)
            If DockPanelsRight Then
                .Dock = DockStyle.Right
                .SendToBack()
            Else
                .Dock = DockStyle.Left
                .BringToFront()
            End If
        End With
        If TypeOf (Parent) Is GuideUmbrella_UC Then
            DirectCast(Parent, GuideUmbrella_UC).GuideChildren.Add(GI)
        Else
            DirectCast(Parent, GuideItem_UC).GuideChildren.Add(GI)
            GI.GuideParent = DirectCast(Parent, GuideItem_UC)
        End If
        GuideItems.Add(GI)

        ' Routes each tile's events through this level, so selection drives the child levels and
        ' clicks reach this control's subscribers.
        AddHandler GI.Selected, AddressOf ItemSelected
        AddHandler GI.DeSelected, AddressOf ItemDeSelected
        AddHandler GI.ItemClicked, AddressOf ItemClick
        AddHandler GI.ItemPreClick, AddressOf ItemPreClicked
        Return (GI)
    End Function
    ''' <summary>
    ''' All child levels are reset before anything is shown, so a previous selection's children
    ''' never stay visible. The children are shown only if the item ended up selected, and only in
    ''' the first child level.
    ''' </summary>
    Public Sub ItemSelected(ByVal gi As GuideItem_UC)
        For Each Level As GuideLevel_UC In GuideLevelChildren
            Level.Initialize()
        Next
        If gi.GuideSelected Then
            If GuideLevelChildren.Count > 0 Then GuideLevelChildren(0).ShowPath(gi)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Re-shows the parent's children, which are the deselected item and its siblings.
    ''' </summary>
    Public Sub ItemDeSelected(ByVal gi As GuideItem_UC)
        If gi.GuideParent Is Nothing Then
        Else
            ShowPath(gi.GuideParent)
        End If
    End Sub
    Public Sub ItemPreClicked(ByVal gi As GuideItem_UC)
        RaiseEvent ItemPreClick(gi)
    End Sub
    Public Sub ItemClick(ByVal gi As GuideItem_UC)
        RaiseEvent ItemClicked(gi)
    End Sub
    ''' <summary>
    ''' Clears every tile's selection and hides all tiles, umbrellas and the caption. ShowPathStart
    ''' or ShowPath must run afterwards for anything to appear.
    ''' </summary>
    Friend Sub Initialize()
        For Each NGI As GuideItem_UC In GuideItems
            NGI.Selectme(False, False)
            NGI.Visible = False

        Next
        For Each UMB As GuideUmbrella_UC In GuideUmbrellas
            UMB.Visible = False
        Next
        lblCaption.Visible = False

    End Sub
    ' A new caption font is made only when the item's is not already regular GuideCaptionFontSize
    ' points.
    Private Sub SetCaptionFont(ByVal gitem As GuideItem_UC)
        Dim f As Font = gitem.lblCaption.Font
        If f.Size <> GuideCaptionFontSize OrElse f.Style <> FontStyle.Regular OrElse f.Unit <> GraphicsUnit.Point Then
            gitem.lblCaption.Font = New Font(f.FontFamily.Name, GuideCaptionFontSize)
        End If
    End Sub
    ''' <summary>
    ''' The first pass reveals tiles whose path is in Paths and records the tallest caption. The
    ''' second pass gives every tile that height so the captions line up. For example, with Paths
    ''' {1,3} and items on paths 1, 2 and 3, only 1 and 3 show. The level caption appears only if at
    ''' least one item matches.
    ''' </summary>
    Friend Sub ShowPathStart(ByVal Paths() As Integer)
        Dim MaxHeight As Integer = 0
        Dim ItemHeight As Integer = 0

        lblCaption.Text = GuideLevelCaption
        For Each gitem As GuideItem_UC In GuideItems
            SetCaptionFont(gitem)
            If ArrayContains(Paths, gitem.GuidePath) Then
                gitem.Visible = True
                If DockPanelsRight Then
                    gitem.SendToBack()
                Else
                    gitem.BringToFront()
                End If
                lblCaption.Visible = True
                ItemHeight = gitem.GetCaptionHeight()
                If ItemHeight > MaxHeight Then MaxHeight = ItemHeight
            End If
            gitem.GuideBackColor = GuideBackColor
            gitem.GuideSelectionColor = GuideSelectionColor
        Next
        For Each gitem As GuideItem_UC In GuideItems
            gitem.pnlCaption.Height = MaxHeight
            gitem.Selectme(False, False)
            If GuideKeepExpandedonInitialize Then
                If gitem.GuideChildren.Count > 0 Then

                    ' Only tiles that have children get the extra bottom padding here, and
                    ' childless tiles are set to zero.
                    gitem.Padding = New Padding(gitem.Padding.Left, gitem.Padding.Top, gitem.Padding.Right, gitem.imgDown.Height)
                Else
                    gitem.Padding = New Padding(gitem.Padding.Left, gitem.Padding.Top, gitem.Padding.Right, 0)
                End If

            End If
        Next

        For Each GU As GuideUmbrella_UC In GuideUmbrellas

            If ArrayContains(Paths, GU.GuidePath) Then
                GU.Visible = True
            End If

        Next
        If GuideItems.Count > 0 Then

        End If
        If GuideUmbrellas.Count > 0 Then
        End If

    End Sub
    ''' <summary>
    ''' A linear scan that returns False for an empty array.
    ''' </summary>
    Public Function ArrayContains(ByVal Array() As Integer, ByVal value As Integer) As Boolean
        For Each num In Array
            If num = value Then Return True


        Next
        Return False
    End Function
    ''' <summary>
    ''' Shows the item's children, measuring and then equalizing caption heights in two passes as
    ''' ShowPathStart does. The caption comes from the item's GuideLevelCaption when that is
    ''' non-empty. Otherwise it comes from the level holding the child, found as its parent's
    ''' parent.
    ''' </summary>
    Friend Sub ShowPath(ByVal item As GuideItem_UC)
        Dim MaxHeight As Integer = 0
        Dim ItemHeight As Integer = 0
        For Each gitem As GuideItem_UC In item.GuideChildren

            If item.GuideLevelCaption = "" Then
                DirectCast(gitem.Parent.Parent, GuideLevel_UC).lblCaption.Text = DirectCast(gitem.Parent.Parent, GuideLevel_UC).GuideLevelCaption
            Else
                DirectCast(gitem.Parent.Parent, GuideLevel_UC).lblCaption.Text = item.GuideLevelCaption
            End If

            SetCaptionFont(gitem)

            gitem.Visible = GetGuideItemVisibility(gitem)

            If DockPanelsRight Then
                gitem.SendToBack()
            Else
                gitem.BringToFront()
            End If
            lblCaption.Visible = True
            ItemHeight = gitem.GetCaptionHeight()
            If ItemHeight > MaxHeight Then MaxHeight = ItemHeight
            gitem.GuideBackColor = GuideBackColor
            gitem.GuideSelectionColor = GuideSelectionColor
        Next

        For Each gitem As GuideItem_UC In item.GuideChildren
            gitem.pnlCaption.Height = MaxHeight

            gitem.Selectme(False, False)
            If GuideKeepExpandedonInitialize Then
                ' Unlike ShowPathStart, the padding is applied whether or not the child has
                ' children of its own.
                gitem.Padding = New Padding(gitem.Padding.Left, gitem.Padding.Top, gitem.Padding.Right, gitem.imgDown.Height)
            End If
        Next
        If item.GuideChildren.Count > 0 Then

        End If
    End Sub

    ''' <summary>
    ''' A group of -1 or below means the tile is always visible. Otherwise it shows only if its
    ''' parent's group list contains its group or the parent has the same group. For example, group
    ''' 2 with parent groups {1,2} is visible. Such a tile must have a GuideParent.
    ''' </summary>
    Public Function GetGuideItemVisibility(ByVal GI As GuideItem_UC) As Boolean
        If GI.GuideVisibleGroup > -1 Then
            'this means that this guideitem only displays based off of another items settings
            If GI.GuideParent.GuideVisibleGroups.Contains(GI.GuideVisibleGroup) Or (GI.GuideVisibleGroup = GI.GuideParent.GuideVisibleGroup) Then Return True Else Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Centers the visible controls by setting the panel's left padding to half the unused width
    ''' less 4. For example, a 1000-wide panel holding 600 of visible controls gives (1000 - 600 -
    ''' 4) / 2 = 198. The control's parent must be a Panel.
    ''' </summary>
    Public Sub alignPathItems(ByVal gi As Control)
        Dim p As Panel = gi.Parent
        Dim c As Control

        Dim itemcounter As Integer = 0

        Dim rwidth As Integer = 0
        Dim avg As Integer = 0

        'sum the widths of the visible items to determine how much room is left
        For Each c In p.Controls
            If c.Visible Then
                rwidth += c.Width
            End If
        Next



        avg = (p.Width - rwidth - 4) / 2

        p.Padding = New Padding(avg, p.Padding.Top, p.Padding.Right, p.Padding.Bottom)
    End Sub

    ''' <summary>
    ''' Keeps pnl0's visibility in step with GuideUmbrella on every layout.
    ''' </summary>
    Private Sub GuideLevel_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
        If GuideUmbrella Then pnl0.Visible = True Else pnl0.Visible = False
    End Sub

    Private Sub pnlItems_Paint(sender As Object, e As PaintEventArgs) Handles pnlItems.Paint
    End Sub

    ''' <summary>
    ''' Applies CommonControls.SetFonts to this control when it loads.
    ''' </summary>
    Private Sub GuideLevel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
    End Sub
End Class
