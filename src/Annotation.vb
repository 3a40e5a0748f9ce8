''' <summary>
''' Wraps one on-screen annotation view object (GoAnnotation) and exposes its text, box, line and
''' arrow settings as browsable properties, most of which read and write straight through to that
''' view object. Anchoring ties the annotation to a pipe or junction through tag lookups. The True*
''' properties add the anchor's position to the stored offsets to get workspace coordinates, and
''' CheckLocationProblems and the arrow geometry build on those same sums. A 1-based list of
''' scenario paths, overridden by ShowInAllScenarios, records where the annotation is shown.
''' BuildData writes every persisted setting as one comma-separated record and ParseData reads the
''' same fields back in the same order, converting older file versions; CopyMeFrom chains the two,
''' while FillEditGrid and CopyDataFromGrid share the annotlistItems codes for bulk formatting.
''' </summary>
Friend Class Annotation

#Region "Module level declarations"

    ''' <summary>
    ''' The view object that nearly every property below delegates to. Both constructors assign it
    ''' before anything else, so the delegating getters and setters depend on it being set first.
    ''' </summary>
    Friend GoAnnotation As AFTView_Annotation 'AFTView Annotation associated with Me
    Friend Property VRObject As AFTView_Annotation

    Private mvarOwnerform As Integer = 1
    Friend Property OwnerForm() As Integer
        Get
            OwnerForm = mvarOwnerform
        End Get
        Set(value As Integer)
            mvarOwnerform = value
            ' Any value outside 1..2 falls back to 1, so setting 0 or 3 both store 1; the backing
            ' field itself also starts at 1.
            If mvarOwnerForm < 1 Or mvarOwnerForm > 2 Then mvarOwnerForm = 1
        End Set
    End Property

    ''' <summary>
    ''' Workspace means not anchored. In this class a Junction anchor is resolved through
    ''' PipeIndexFromTag and PipeObj and is listed in FillEditGrid as "Pipe P&lt;tag&gt;", while a
    ''' Pipe anchor is resolved through JctIndexFromTag and JctObj and is listed as "Junction
    ''' J&lt;tag&gt;".
    ''' </summary>
    Public Enum AnnotationAnchorTypeEnum As Integer
        Workspace = 0
        Pipe
        Junction
    End Enum
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Behavior"),
    System.ComponentModel.DefaultValue(AnnotationAnchorTypeEnum.Workspace)>
    Public Property AnchorType() As AnnotationAnchorTypeEnum = AnnotationAnchorTypeEnum.Workspace

    ''' <summary>
    ''' Backing store for WorkspaceKeepInBack: the Boolean is converted to Integer on write (True
    ''' becomes -1) and any nonzero value reads back as True; 0 matches the False default.
    ''' </summary>
    Friend Zorder As Integer = 0
    <System.ComponentModel.Browsable(True),
   System.ComponentModel.Category("Behavior"),
   System.ComponentModel.DefaultValue(False)>
    Public Property WorkspaceKeepInBack As Boolean
        Get
            WorkspaceKeepInBack = Zorder
        End Get
        Set(ByVal Value As Boolean)
            Zorder = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Image"),
    System.ComponentModel.DefaultValue(True)>
    Public Property ImageStretch() As Boolean = True
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Image"),
    System.ComponentModel.DefaultValue(False)>
    Public Property ImageKeepAspectRatio() As Boolean = False
    <System.ComponentModel.Browsable(True),
     System.ComponentModel.Category(" Name/Text"),
  System.ComponentModel.DefaultValue(ContentAlignment.TopLeft)>
    Public Property TextAlignment() As System.Drawing.ContentAlignment = ContentAlignment.TopLeft

    Friend Property ID As Integer
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category(" Name/Text"),
    System.ComponentModel.DefaultValue("Annotation")>
    Public Property Name As String = "Annotation"

    <System.ComponentModel.Browsable(True),
   System.ComponentModel.Category("Behavior"),
   System.ComponentModel.DefaultValue(True)>
    Public Property WorkspaceAllowSelect As Boolean = True

    Private mAnchorObjTag As Integer
    ''' <summary>
    ''' The tag is always stored, even when no lookup succeeds. For a positive tag the setter
    ''' registers GoAnnotation as the anchored annotation on the matching pipe or junction view,
    ''' choosing the lookup from the current AnchorType, so AnchorType must be assigned before this
    ''' property (CopyDataFromGrid and ParseData both do). A zero or negative tag, or one that
    ''' resolves to index 0, makes no link and leaves any earlier link in place.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Behavior"),
    System.ComponentModel.DefaultValue(0)>
    Public Overridable Property AnchorObjectTag() As Integer
        Get
            AnchorObjectTag = mAnchorObjTag
        End Get
        Set(ByVal Value As Integer)
            mAnchorObjTag = Value
            If Value > 0 Then
                Select Case AnchorType()
                    Case AnnotationAnchorTypeEnum.Junction
                        If PipeIndexFromTag(Value) > 0 Then
                            PipeObj(PipeIndexFromTag(Value)).GoPipe.AFTAnchoredAnnotation = GoAnnotation
                        End If
                    Case AnnotationAnchorTypeEnum.Pipe
                        If JctIndexFromTag(Value) > 0 Then
                            JctObj(JctIndexFromTag(Value)).GoJunction.AFTAnchoredAnnotation = GoAnnotation
                        End If
                End Select
            End If
        End Set
    End Property

    Friend ShowOnVR As Integer 'used with fathom3D
    ''' <summary>
    ''' Kept as an Integer, so True is stored as -1; every test in this class treats any nonzero
    ''' value as shown in all scenarios.
    ''' </summary>
    Friend ShowInAllScenarios As Integer ' True if Annotation is displayed in all scenarios including the Base.
    ''' <summary>
    ''' Count of entries in mvarScenarioName. Entries sit at indexes 1 through this count, index 0
    ''' is never used, and every reader stops at this count rather than at the array bound.
    ''' </summary>
    Friend NumScenariosShown As Integer
    Private mvarScenarioName() As String
    ''' <summary>
    ''' LineShow reads this copy rather than the line's Visible flag, so the two agree only because
    ''' the LineShow setter updates both.
    ''' </summary>
    Private mvarLineShow As Boolean
    Private mText As String = ""

    ''' <summary>
    ''' Alpha of the last fill colour given to ShapeColor. BuildData writes it as a separate field
    ''' because the OLE colour it writes carries no alpha, and ParseData reapplies it.
    ''' </summary>
    Private mFillColorTransparency As Byte


    Friend Selected As Boolean
    Friend LineClicked As Boolean  'True if the connecting line is clicked on (then we need to add selection handles to it)
    ''' <summary>
    ''' Declared with bounds 0 to 2, but ImageIndex only reads and writes indexes 1 and 2.
    ''' </summary>
    Private mvarImageIndex(2) As Integer
    ''' <summary>
    ''' Codes stored as RowData on each row that FillEditGrid adds. CopyDataFromGrid switches on the
    ''' same codes, so a new formatting item needs a row there and a matching Case here with the
    ''' same value.
    ''' </summary>
    Private Enum annotlistItems 'the list of items to format
        annotlistTextShow = 0
        annotlistText
        annotlistTextFont
        annotlistTextColor
        annotlistBoxShow
        annotlistBoxStyle
        annotlistBoxBorderColor
        annotlistBoxFillColor
        annotlistLineShow
        annotlistLineStyle
        annotlistLineThickness
        annotlistLineColor
        annotlistLineArrows
        annotlistAnchor
        annotlistShowScenarios
    End Enum

    Friend NumPopUpLines As Integer

#End Region

    <System.ComponentModel.Browsable(True),
         System.ComponentModel.Category("Image"),
    System.ComponentModel.DefaultValue("")>
    Public Property Image() As String
        Get
            Image = GoAnnotation.ImagePath
        End Get
        Set(ByVal Value As String)
            GoAnnotation.ImagePath = Value$
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category(" Name/Text"),
         System.ComponentModel.DefaultValue(True)>
    Public Property TextShow() As Boolean
        Get
            TextShow = GoAnnotation.ShowText
        End Get
        Set(ByVal Value As Boolean)
            GoAnnotation.ShowText = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
            System.ComponentModel.Category(" Name/Text"),
            System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Editor(GetType(System.ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Text() As String
        Get
            Text = GoAnnotation.Text
        End Get
        Set(ByVal Value As String)
            GoAnnotation.Text = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Scenarios"),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DisplayName("Select Scenarios")>
    Public Property Scenarios() As String()
        Get
            Scenarios = mvarScenarioName
        End Get
        Set(value As String())
            mvarScenarioName = value
        End Set
    End Property


    <System.ComponentModel.Browsable(True),
            System.ComponentModel.Category(" Name/Text"),
           System.ComponentModel.DefaultValue(GetType(Color), "#000000")>
    Public Property TextColor() As System.Drawing.Color
        Get
            TextColor = GoAnnotation.TextColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            GoAnnotation.TextColor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category(" Name/Text"),
    System.ComponentModel.DefaultValue(GetType(Font), "Arial, 12pt")>
    Public Property TextFont() As System.Drawing.Font
        Get
            TextFont = GoAnnotation.TextFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            GoAnnotation.TextFont = Value
        End Set
    End Property
    ''' <summary>
    ''' Hiding the box sets both the view's BorderShow flag and the visibility of its Drawing shape;
    ''' the getter reads back only BorderShow.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Format"),
    System.ComponentModel.DefaultValue(True)>
    Public Property ShapeShow() As Boolean
        Get
            ShapeShow = GoAnnotation.BorderShow
        End Get
        Set(ByVal Value As Boolean)
            GoAnnotation.BorderShow = Value
            GoAnnotation.Drawing.Visible = Value
        End Set
    End Property
    ''' <summary>
    ''' Besides storing the style on the view, the setter replaces the Drawing shape's pen with a
    ''' new one built from the current BorderColor and BorderThickness. Those two are therefore read
    ''' from the view at this moment, and Drawing must be a Northwoods GoShape for the DirectCast to
    ''' succeed.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Format"),
        System.ComponentModel.DefaultValue(0)>
    Public Property BorderStyle() As System.Drawing.Drawing2D.DashStyle
        Get
            BorderStyle = GoAnnotation.borderStyle
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.DashStyle)
            GoAnnotation.borderStyle = Value
            Dim mypen As New System.Drawing.Pen(BorderColor, BorderThickness)
            mypen.DashStyle = Value
            DirectCast(GoAnnotation.Drawing, Northwoods.Go.GoShape).Pen = mypen
        End Set
    End Property
    Public Enum AnnotationArrowStyleEnum As Integer
        Open = 0
        Fill = 1
    End Enum
    Public Enum AnnotationShapeEnum As Integer
        Rectangle = 0
        Ellipse = 1
        RoundedRectangle = 2
        Cloud = 3
        Diamond = 4
        Hexagon = 5
        Line = 6
        Octagon = 7
        Pentagon = 8
        Triangle = 9
    End Enum
    ''' <summary>
    ''' After the outline shape changes, Line.Align is run again so the connecting line is realigned
    ''' against the new outline.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Format"),
    System.ComponentModel.DefaultValue(0)>
    Public Property Shape() As AnnotationShapeEnum
        Get
            Shape = GoAnnotation.BorderShape
        End Get
        Set(ByVal Value As AnnotationShapeEnum)
            GoAnnotation.BorderShape = Value
            GoAnnotation.Line.Align()
        End Set
    End Property
    ''' <summary>
    ''' The setter also writes the live pen width of the Drawing shape, so the outline updates
    ''' without building a new pen; the getter reads the view's BorderWidth through CInt.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Format"),
    System.ComponentModel.DefaultValue(1)>
    Public Property BorderThickness() As Integer
        Get
            BorderThickness = CInt(GoAnnotation.BorderWidth)
        End Get
        Set(ByVal Value As Integer)
            GoAnnotation.BorderWidth = Value
            DirectCast(GoAnnotation.Drawing, Northwoods.Go.GoShape).PenWidth = CSng(Value)
        End Set
    End Property

    Friend Property BorderCornerRadius As Integer
        Get
            BorderCornerRadius = GoAnnotation.BorderCornerRadius
        End Get
        Set(ByVal Value As Integer)
            GoAnnotation.BorderCornerRadius = value
        End Set
    End Property
    ''' <summary>
    ''' Updates both the stored border colour on the view and the pen colour of the Drawing shape
    ''' that is drawn.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
             System.ComponentModel.Category("Format"),
    System.ComponentModel.DefaultValue(GetType(Color), "#000000")>
    Public Property BorderColor() As System.Drawing.Color
        Get
            BorderColor = GoAnnotation.borderColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            GoAnnotation.borderColor = Value
            DirectCast(GoAnnotation.Drawing, Northwoods.Go.GoShape).PenColor = value
        End Set
    End Property

    Friend ReadOnly Property FillColorTransparency As Byte
        Get
            FillColorTransparency = mFillColorTransparency
        End Get
    End Property
    ''' <summary>
    ''' The new colour's alpha is also captured in mFillColorTransparency. For example, a fill of
    ''' ARGB (128, 255, 255, 255) stores 128, which BuildData then saves beside the alpha-free OLE
    ''' colour.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Format"),
    System.ComponentModel.DefaultValue(GetType(Color), "#ffffff")>
    Public Property ShapeColor() As System.Drawing.Color
        Get
            ShapeColor = GoAnnotation.BackgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            GoAnnotation.BackgroundColor = Value
            mFillColorTransparency = Value.A
            DirectCast(GoAnnotation.Drawing, Northwoods.Go.GoShape).BrushColor = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this stores the local copy, shows or hides the view's line, and realigns the line so
    ''' it is placed correctly when it becomes visible.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(False)>
    Public Property LineShow() As Boolean
        Get
            LineShow = mvarLineShow
        End Get
        Set(ByVal Value As Boolean)
            mvarLineShow = Value
            GoAnnotation.Line.Visible = Value
            GoAnnotation.Line.Align()
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(ContentAlignment.TopLeft)>
    Public Property LineStartLocation() As System.Drawing.ContentAlignment
        Get
            LineStartLocation = GoAnnotation.Line.lockedalign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            GoAnnotation.Line.lockedalign = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(0)>
    Public Property LineStyle() As System.Drawing.Drawing2D.DashStyle
        Get
            LineStyle = GoAnnotation.LineStyle
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.DashStyle)
            GoAnnotation.LineStyle = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(1)>
    Public Property LineThickness() As Integer
        Get
            LineThickness = GoAnnotation.LineThickness
        End Get
        Set(ByVal Value As Integer)
            GoAnnotation.LineThickness = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(GetType(Color), "#000000")>
    Public Property LineColor() As System.Drawing.Color
        Get
            LineColor = GoAnnotation.LineColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            GoAnnotation.LineColor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(False)>
    Public Property ArrowAtStart() As Boolean
        Get
            ArrowAtStart = GoAnnotation.ShowStartArrow
        End Get
        Set(ByVal Value As Boolean)
            GoAnnotation.ShowStartArrow = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(True)>
    Public Property ArrowAtEnd() As Boolean
        Get
            ArrowAtEnd = GoAnnotation.ShowEndArrow
        End Get
        Set(ByVal Value As Boolean)
            GoAnnotation.ShowEndArrow = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(3)>
    Public Property ArrowSize() As Integer
        Get
            ArrowSize = GoAnnotation.ArrowSize
        End Get
        Set(ByVal Value As Integer)
            GoAnnotation.ArrowSize = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Category("Line"),
    System.ComponentModel.DefaultValue(AnnotationArrowStyleEnum.Fill)>
    Public Property ArrowStyle() As AnnotationArrowStyleEnum
        Get
            ArrowStyle = GoAnnotation.ArrowStyle
        End Get
        Set(ByVal Value As AnnotationArrowStyleEnum)
            GoAnnotation.ArrowStyle = Value
        End Set
    End Property
    Friend Property ArrowAngle() As Single
        Get
            ArrowAngle = GoAnnotation.ArrowAngle
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.ArrowAngle = Value
        End Set
    End Property
    ''' <summary>
    ''' Locked is read back from the box's Movable flag alone, while the setter turns moving and
    ''' resizing off or on for both the box and its line. If the box is currently in the workspace
    ''' selection, its selection handles are rebuilt to match the new state. Any exception from that
    ''' refresh is discarded, and the four flags set above stay set.
    ''' </summary>
    Friend Property Locked() As Boolean
        Get
            Locked = Not (GoAnnotation.Movable)
        End Get
        Set(ByVal Value As Boolean)
            GoAnnotation.Movable = Not Value
            GoAnnotation.Line.Movable = Not Value
            GoAnnotation.Resizable = Not Value
            GoAnnotation.Line.Resizable = Not Value
            Try
                If FORMWorkspace.DiagramWS.Selection.Contains(GoAnnotation) Then
                    GoAnnotation.AddSelectionHandles(FORMWorkspace.DiagramWS.Selection, GoAnnotation)
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property
    Friend Property X1() As Single
        Get
            X1 = GoAnnotation.Left
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Left = Value
        End Set
    End Property
    ''' <summary>
    ''' X2 is not stored as a coordinate: the setter turns the value into a width relative to the
    ''' current Left. For example, with Left at 10, setting X2 to 50 gives Width 40. X1 must
    ''' therefore be set before X2, as ParseData and CheckLocationProblems do.
    ''' </summary>
    Friend Property X2() As Single
        Get
            X2 = GoAnnotation.Left + GoAnnotation.Width
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Width = Value - GoAnnotation.Left
        End Set
    End Property
    Friend Property Y1() As Single
        Get
            Y1 = GoAnnotation.Top
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Top = Value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as X2, using Top and Height: set Y1 before Y2.
    ''' </summary>
    Friend Property Y2() As Single
        Get
            Y2 = GoAnnotation.Top + GoAnnotation.Height
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Height = Value - GoAnnotation.Top
        End Set
    End Property

    ''' <summary>
    ''' The line's two points are index 0 (LineX1, LineY1) and index 1 (LineX2, LineY2). Each setter
    ''' rewrites a whole point and keeps the other coordinate from that point's current value.
    ''' </summary>
    Friend Property LineX1() As Single
        Get
            LineX1 = GoAnnotation.Line.GetPoint(0).X
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Line.SetPoint(0, New PointF(Value, GoAnnotation.Line.GetPoint(0).Y))
        End Set
    End Property
    Friend Property LineY1() As Single
        Get
            LineY1 = GoAnnotation.Line.GetPoint(0).Y
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Line.SetPoint(0, New PointF(GoAnnotation.Line.GetPoint(0).X, Value))
        End Set
    End Property
    Friend Property LineX2() As Single
        Get
            LineX2 = GoAnnotation.Line.GetPoint(1).X
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Line.SetPoint(1, New PointF(Value, GoAnnotation.Line.GetPoint(1).Y))
        End Set
    End Property
    Friend Property LineY2() As Single
        Get
            LineY2 = GoAnnotation.Line.GetPoint(1).Y
        End Get
        Set(ByVal Value As Single)
            GoAnnotation.Line.SetPoint(1, New PointF(GoAnnotation.Line.GetPoint(1).X, Value))
        End Set
    End Property

    ''' <summary>
    ''' Copies formatting from SourceAnnotation into this annotation for every grid row whose
    ''' column-1 checkbox is checked, choosing what to copy from the row's annotlistItems code. Some
    ''' codes copy a group of settings: box style carries Shape, BorderStyle, BorderThickness and
    ''' BorderCornerRadius, and line arrows carry all five arrow settings. The result is set to
    ''' False at the start and is not changed later in this method.
    ''' </summary>
    Friend Function CopyDataFromGrid(ByRef SourceAnnotation As Annotation, ByRef DataGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        ' When EXE_Mode is set, a failing statement is skipped and execution goes on with the next
        ' one; the same pattern recurs in the methods below.
        If EXE_Mode Then On Error Resume Next
        'routine to copy Data from the c1FlexGrid to the annotation
        'Returns False if successful, True if failure
        'SourceAnnotation is the annotation that the dataGrid checkboxes value apply to.  Presumably has the same ID as Me
        Dim intLoop As Integer
        Dim SourceAnnotationItems As Integer
        Dim Source As Annotation
        CopyDataFromGrid = False
        Source = SourceAnnotation
        For intLoop = 0 To DataGrid.Rows - 1
            If DataGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, intLoop, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                'the user wants to change this item (formatting of annotation) in all the selected annotations
                Select Case DataGrid.RowData(intLoop)
                    Case annotlistItems.annotlistTextShow
                        TextShow = Source.TextShow
                    Case annotlistItems.annotlistText
                        Text = Source.Text
                    Case annotlistItems.annotlistTextFont
                        TextFont = Source.TextFont
                    Case annotlistItems.annotlistTextColor
                        TextColor = Source.TextColor
                    Case annotlistItems.annotlistBoxShow
                        ShapeShow = Source.ShapeShow
                    Case annotlistItems.annotlistBoxStyle
                        Shape = Source.Shape
                        BorderStyle = Source.BorderStyle
                        BorderThickness = Source.BorderThickness
                        BorderCornerRadius = Source.BorderCornerRadius
                    Case annotlistItems.annotlistBoxBorderColor
                        BorderColor = Source.BorderColor
                    Case annotlistItems.annotlistBoxFillColor
                        ShapeColor = Source.ShapeColor
                    Case annotlistItems.annotlistLineShow
                        LineShow = Source.LineShow
                    Case annotlistItems.annotlistLineStyle
                        LineStyle = Source.LineStyle
                    Case annotlistItems.annotlistLineThickness
                        LineThickness = Source.LineThickness
                    Case annotlistItems.annotlistLineColor
                        LineColor = Source.LineColor
                    Case annotlistItems.annotlistLineArrows
                        ArrowAtStart = Source.ArrowAtStart
                        ArrowAtEnd = Source.ArrowAtEnd
                        ArrowSize = Source.ArrowSize
                        ArrowStyle = Source.ArrowStyle
                        ArrowAngle = Source.ArrowAngle
                    Case annotlistItems.annotlistAnchor
                        ' AnchorType is copied before AnchorObjectTag because the tag setter reads
                        ' AnchorType to decide whether to link to a pipe or a junction.
                        AnchorType() = Source.AnchorType
                        AnchorObjectTag = Source.AnchorObjectTag
                    Case annotlistItems.annotlistShowScenarios
                        ' The scenario list is replaced rather than merged: it is cleared, the
                        ' all-scenarios flag is copied, then the source's entries
                        ' 1..NumScenariosShown are appended in order.
                        Call Me.ClearAllScenarios()
                        Me.ShowInAllScenarios = Source.ShowInAllScenarios
                        With Source
                            For SourceAnnotationItems = 1 To .NumScenariosShown
                                Call Me.AddScenario(.ScenarioPathName(SourceAnnotationItems))
                            Next SourceAnnotationItems
                        End With
                End Select
            End If
        Next intLoop
        Source = Nothing
    End Function

    ''' <summary>
    ''' When the annotation is shown in all scenarios, the list is first filled with every scenario
    ''' ScenarioMgr holds. The deleted scenario can then be dropped below and the flag turned off,
    ''' leaving the annotation listed in all the others. Matching ignores case through ToUpperAFT.
    ''' </summary>
    Friend Sub RemoveScenario(ByRef FullPathName As String) 'When a Scenario is deleted, this sub is called 
        If EXE_Mode Then On Error Resume Next
        Dim DeletedScenario, intLoop, ScenariosInWorkspace As Integer
        If ShowInAllScenarios Then
            Call ClearAllScenarios()
            ScenariosInWorkspace = ScenarioMgr.NumScenarios
            For intLoop = 1 To ScenariosInWorkspace
                Call AddScenario(ScenarioMgr.Scenario(intLoop).FullPath)
            Next
        End If

        ' Entries after the match each move down one slot. For example, with list A, B, C and B
        ' deleted, B sets DeletedScenario to 2, C is copied into slot 2, and the count then drops
        ' to 2, leaving A, C.
        DeletedScenario = 0
        For intLoop = 1 To NumScenariosShown
            If ToUpperAFT((mvarScenarioName(intLoop))) = ToUpperAFT(FullPathName) Then
                DeletedScenario = intLoop
            ElseIf DeletedScenario > 0 Then
                mvarScenarioName(intLoop - 1) = mvarScenarioName(intLoop)
            End If
        Next intLoop
        ' If nothing matched, the list and the flag are left unchanged. When the count falls to 0
        ' the array is not resized; its leftover slot is ignored because every reader stops at
        ' NumScenariosShown.
        If DeletedScenario > 0 Then
            NumScenariosShown = NumScenariosShown - 1
            If NumScenariosShown > 0 Then ReDim Preserve mvarScenarioName(NumScenariosShown)
            ShowInAllScenarios = False
        End If
        'Basically we cannot eliminate a scenario from showing but only from including a scenario, like diameter or category, a scenario is a requirement to show object in that scenario.
        'To remove a scenario, we must change "Shown In All Scenarios" to "Shown in Some Scenarios" and then delete the scenario.
    End Sub
    ''' <summary>
    ''' Default property that returns True for any form index and scenario name, so callers such as
    ''' FillEditGrid always get True.
    ''' </summary>
    Default Friend ReadOnly Property IsAnnotationInScenario(ByVal ActiveFormIndex As Integer, ByVal ScenarioName As String) As Boolean
        Get
            IsAnnotationInScenario = True 'Annotations behave differently from pipes and junctions in the ways they undo/redo show in scenario changes.
        End Get
    End Property
    ''' <summary>
    ''' Indexes outside 1..2 are ignored on write and return 0 on read.
    ''' </summary>
    Friend Property ImageIndex(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= 2 Then
                ImageIndex = mvarImageIndex(Index)
            End If
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= 2 Then
                mvarImageIndex(Index) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing for an index outside 1..NumScenariosShown.
    ''' </summary>
    Friend ReadOnly Property ScenarioPathName(ByVal Index As Integer) As String
        Get
            If Index > 0 And Index <= NumScenariosShown Then
                ScenarioPathName = mvarScenarioName(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored X1 into a workspace coordinate. A Pipe anchor adds the JctObj CenterX, a
    ''' Junction anchor adds the PipeObj first workspace point Xwksp(1), and otherwise, or when the
    ''' tag lookup gives 0, X1 is used as it is. The sum goes through CInt, which rounds halves to
    ''' even, so 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Friend ReadOnly Property TrueX1() As Single 'Takes into account if this Annotation is anchored to a junction
        Get
            If EXE_Mode Then On Error Resume Next
            Dim PI, TrueX1Val As Integer
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX1Val = CInt(X1 + JctObj(PI).CenterX)
                Else
                    TrueX1Val = CInt(X1)
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX1Val = CInt(X1 + PipeObj(PI).Xwksp(1))
                Else
                    TrueX1Val = CInt(X1)
                End If
            Else
                TrueX1Val = CInt(X1)
            End If
            ' A negative result is clamped using the stored offsets, not the anchored sums: if X1
            ' < X2 it becomes 0, else X1 - X2. For example, unanchored X1 = -5 with X2 = 40 gives
            ' 0, while X1 = -5 with X2 = -20 gives 15.
            If TrueX1Val < 0 Then
                If X1 < X2 Then
                    TrueX1Val = 0
                Else
                    TrueX1Val = CInt(X1 - X2)
                End If
            End If
            TrueX1 = TrueX1Val
        End Get
    End Property
    ''' <summary>
    ''' Same anchor offsets and clamping as TrueX1, but for the line's first point and kept as
    ''' Single without rounding. ArrowX and ArrowY build on this value and the other TrueLine
    ''' values.
    ''' </summary>
    Friend ReadOnly Property TrueLineX1() As Single 'Takes into account if this Annotation is anchored to a junction
        Get
            If EXE_Mode Then On Error Resume Next
            Dim PI As Integer
            Dim TrueX1Val As Single
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX1Val = LineX1 + JctObj(PI).CenterX
                Else
                    TrueX1Val = LineX1
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX1Val = LineX1 + PipeObj(PI).Xwksp(1)
                Else
                    TrueX1Val = LineX1
                End If
            Else
                TrueX1Val = LineX1
            End If
            If TrueX1Val < 0 Then
                If LineX1 < LineX2 Then
                    TrueX1Val = 0
                Else
                    TrueX1Val = LineX1 - LineX2
                End If
            End If
            TrueLineX1 = TrueX1Val

        End Get
    End Property
    ''' <summary>
    ''' Same anchor offsets as TrueX1, using CenterY or Ywksp(1). A negative result becomes Y2 - Y1
    ''' when Y1 &lt; Y2, else 0; for example, unanchored Y1 = -30 with Y2 = -10 gives 20.
    ''' </summary>
    Friend ReadOnly Property TrueY2() As Single 'Takes into account if this is anchored to a junction
        Get
            If EXE_Mode Then On Error Resume Next
            Dim PI, TrueY2Val As Integer
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY2Val = CInt(Y2 + JctObj(PI).CenterY)
                Else
                    TrueY2Val = CInt(Y2)
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY2Val = CInt(Y2 + PipeObj(PI).Ywksp(1))
                Else
                    TrueY2Val = CInt(Y2)
                End If
            Else
                TrueY2Val = CInt(Y2)
            End If
            If TrueY2Val < 0 Then
                If Y1 < Y2 Then
                    TrueY2Val = CInt(Y2 - Y1)
                Else
                    TrueY2Val = 0
                End If
            End If
            TrueY2 = TrueY2Val
        End Get
    End Property
    ''' <summary>
    ''' Line version of TrueY2, kept as Single: a negative sum becomes LineY2 - LineY1 when LineY1
    ''' &lt; LineY2, otherwise 0.
    ''' </summary>
    Friend ReadOnly Property TrueLineY2() As Single 'Takes into account if this is anchored to a junction
        Get
            If EXE_Mode Then On Error Resume Next
            Dim PI As Integer
            Dim TrueY2Val As Single
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY2Val = LineY2 + JctObj(PI).CenterY
                Else
                    TrueY2Val = LineY2
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY2Val = LineY2 + PipeObj(PI).Ywksp(1)
                Else
                    TrueY2Val = LineY2
                End If
            Else
                TrueY2Val = LineY2
            End If
            If TrueY2Val < 0 Then
                If LineY1 < LineY2 Then
                    TrueY2Val = LineY2 - LineY1
                Else
                    TrueY2Val = 0
                End If
            End If
            TrueLineY2 = TrueY2Val

        End Get
    End Property
    ''' <summary>
    ''' Same anchor offsets as TrueX1. A negative result becomes the width X2 - X1 when X1 &lt; X2,
    ''' else 0; for example, unanchored X1 = -30 with X2 = -10 gives 20.
    ''' </summary>
    Friend ReadOnly Property TrueX2() As Single 'Takes into account if this is anchored to a junction
        Get
            If EXE_Mode Then On Error Resume Next
            Dim PI, TrueX2Val As Integer
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX2Val = CInt(X2 + JctObj(PI).CenterX)
                Else
                    TrueX2Val = CInt(X2)
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX2Val = CInt(X2 + PipeObj(PI).Xwksp(1))
                Else
                    TrueX2Val = CInt(X2)
                End If
            Else
                TrueX2Val = CInt(X2)
            End If
            If TrueX2Val < 0 Then
                If X1 < X2 Then
                    TrueX2Val = CInt(X2 - X1)
                Else
                    TrueX2Val = 0
                End If
            End If
            TrueX2 = TrueX2Val
        End Get
    End Property
    ''' <summary>
    ''' Line version of TrueX2, kept as Single: a negative sum becomes LineX2 - LineX1 when LineX1
    ''' &lt; LineX2, otherwise 0.
    ''' </summary>
    Friend ReadOnly Property TrueLineX2() As Single 'Takes into account if this is anchored to a junction
        Get
            If EXE_Mode Then On Error Resume Next
            Dim PI As Integer
            Dim TrueX2Val As Single
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX2Val = LineX2 + JctObj(PI).CenterX
                Else
                    TrueX2Val = LineX2
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueX2Val = LineX2 + PipeObj(PI).Xwksp(1)
                Else
                    TrueX2Val = LineX2
                End If
            Else
                TrueX2Val = LineX2
            End If
            If TrueX2Val < 0 Then
                If LineX1 < LineX2 Then
                    TrueX2Val = LineX2 - LineX1
                Else
                    TrueX2Val = 0
                End If
            End If
            TrueLineX2 = TrueX2Val

        End Get
    End Property
    ''' <summary>
    ''' Same anchor offsets as TrueY2 applied to Y1. A negative result becomes 0 when Y1 &lt; Y2,
    ''' else Y1 - Y2, rounded with CInt like TrueX1.
    ''' </summary>
    Friend ReadOnly Property TrueY1() As Single 'Takes into account if this Annotation is anchored to a pipe
        Get
            Dim PI As Integer
            Dim TrueY1Val As Integer
            If EXE_Mode Then On Error Resume Next
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY1Val = CInt(Y1 + JctObj(PI).CenterY)
                Else
                    TrueY1Val = CInt(Y1)
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY1Val = CInt(Y1 + PipeObj(PI).Ywksp(1))
                Else
                    TrueY1Val = CInt(Y1)
                End If
            Else
                TrueY1Val = CInt(Y1)
            End If
            If TrueY1Val < 0 Then
                If Y1 < Y2 Then
                    TrueY1Val = 0
                Else
                    TrueY1Val = CInt(Y1 - Y2)
                End If
            End If
            TrueY1 = TrueY1Val
        End Get
    End Property
    ''' <summary>
    ''' Line version of TrueY1, kept as Single: a negative sum becomes 0 when LineY1 &lt; LineY2,
    ''' otherwise LineY1 - LineY2.
    ''' </summary>
    Friend ReadOnly Property TrueLineY1() As Single 'Takes into account if this Annotation is anchored to a pipe
        Get
            Dim PI As Integer
            Dim TrueY1Val As Single
            If EXE_Mode Then On Error Resume Next
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                PI = JctIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY1Val = LineY1 + JctObj(PI).CenterY
                Else
                    TrueY1Val = LineY1
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                PI = PipeIndexFromTag(AnchorObjectTag)
                If PI > 0 Then
                    TrueY1Val = LineY1 + PipeObj(PI).Ywksp(1)
                Else
                    TrueY1Val = LineY1
                End If
            Else
                TrueY1Val = LineY1
            End If
            If TrueY1Val < 0 Then
                If LineY1 < LineY2 Then
                    TrueY1Val = 0
                Else
                    TrueY1Val = LineY1 - LineY2
                End If
            End If
            TrueLineY1 = TrueY1Val
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the grid from scratch (Rows = 0) as four header sections with rows for text, box,
    ''' line and other settings. Each row is tagged with its annotlistItems code so CopyDataFromGrid
    ''' can tell which settings a checked row stands for. Rows such as "Apply Selected Style" show a
    ''' fixed prompt, not a value from this annotation.
    ''' </summary>
    Friend Function FillEditGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        'Returns True if Error
        If EXE_Mode Then On Error Resume Next
        Dim FontPropStr, MultipleString As String
        Dim RowErr, HeaderErr As Boolean
        Const NoCheckBox As Boolean = False
        MultipleString = "Unspecified"
        With GEGrid
            .Rows = 0
            HeaderErr = AddCheckBoxGridHeaderSection(GEGrid, "Text", NoCheckBox, False, False, False)
            If TextShow Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Text", "Yes", NoCheckBox, annotlistItems.annotlistTextShow, "", False, "")
            Else
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Text", "No", NoCheckBox, annotlistItems.annotlistTextShow, "", False, "")
            End If
            ' Text shorter than 30 characters is shown whole. Anything else is cut to its first 30
            ' characters plus "...", so a 45-character note shows 30 characters and the ellipsis,
            ' and exactly 30 characters also gets the ellipsis.
            If Len(Text) < 30 Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Text", Text, False, annotlistItems.annotlistText, "", False, "")
            Else
                RowErr = AddCheckBoxGridRow(GEGrid, "Text", Text.Substring(0, 30) & "...", False, annotlistItems.annotlistText, "", False, "")
            End If

            ' The summary is the font name, the size formatted by ToSTR and " pt.", then ", Bold"
            ' and/or ", Italic" when those flags are set.
            FontPropStr = TextFont.Name & ", " & ToSTR(TextFont.Size) & " pt."
            If TextFont.Bold Then FontPropStr = FontPropStr & ", Bold"
            If TextFont.Italic Then FontPropStr = FontPropStr & ", Italic"
            RowErr = AddCheckBoxGridRow(GEGrid, "Font", FontPropStr, False, annotlistItems.annotlistTextFont, "", False, "")

            RowErr = AddCheckBoxGridRow(GEGrid, "Text Color", "Apply Selected Text Color", False, annotlistItems.annotlistTextColor, "", False, "")
            HeaderErr = AddCheckBoxGridHeaderSection(GEGrid, "Text Box", False, False, False, False)
            If ShapeShow Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Text Box", "Yes", False, annotlistItems.annotlistBoxShow, "", False, "")
            Else
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Text Box", "No", False, annotlistItems.annotlistBoxShow, "", False, "")
            End If

            RowErr = AddCheckBoxGridRow(GEGrid, "Text Box Style", "Apply Selected Style", False, annotlistItems.annotlistBoxStyle, "", False, "")
            RowErr = AddCheckBoxGridRow(GEGrid, "Text Box Border Color", "Apply Selected Border Color ", False, annotlistItems.annotlistBoxBorderColor, "", False, "")
            RowErr = AddCheckBoxGridRow(GEGrid, "Text Box Fill Color", "Apply Selected Fill Color", False, annotlistItems.annotlistBoxFillColor, "", False, "")

            HeaderErr = AddCheckBoxGridHeaderSection(GEGrid, "Line", False, False, False, False)
            If LineShow Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Line", "Yes", False, annotlistItems.annotlistLineShow, "", False, "")
            Else
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Line", "No", False, annotlistItems.annotlistLineShow, "", False, "")
            End If

            RowErr = AddCheckBoxGridRow(GEGrid, "Line Style", "Apply Selected Style", False, annotlistItems.annotlistLineStyle, "", False, "")
            RowErr = AddCheckBoxGridRow(GEGrid, "Line Thickness", "Apply Selected Thickness", False, annotlistItems.annotlistLineThickness, "", False, "")
            RowErr = AddCheckBoxGridRow(GEGrid, "Line Color", "Apply Selected Color", False, annotlistItems.annotlistLineColor, "", False, "")
            RowErr = AddCheckBoxGridRow(GEGrid, "Line Arrows", "Apply Selected Arrows", False, annotlistItems.annotlistLineArrows, "", False, "")

            HeaderErr = AddCheckBoxGridHeaderSection(GEGrid, "Other", False, False, False, False)
            ' The labels follow the anchor resolution used elsewhere: a Junction anchor type is
            ' listed as "Pipe P<tag>" and a Pipe anchor type as "Junction J<tag>".
            Select Case AnchorType()
                Case AnnotationAnchorTypeEnum.Workspace
                    RowErr = AddCheckBoxGridRow(GEGrid, "Anchor", "Workspace/Visual Report", False, annotlistItems.annotlistAnchor, "", False, "")
                Case AnnotationAnchorTypeEnum.Junction
                    RowErr = AddCheckBoxGridRow(GEGrid, "Anchor", "Pipe" & " P" & ToSTR(AnchorObjectTag), False, annotlistItems.annotlistAnchor, "", False, "")
                Case AnnotationAnchorTypeEnum.Pipe
                    RowErr = AddCheckBoxGridRow(GEGrid, "Anchor", "Junction" & " J" & ToSTR(AnchorObjectTag), False, annotlistItems.annotlistAnchor, "", False, "")
            End Select

            ' Because IsAnnotationInScenario returns True for every input, the second branch is
            ' taken whenever exactly one scenario is listed, whichever scenario is current.
            If ShowInAllScenarios Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Scenarios", "Show In All Scenarios", NoCheckBox, annotlistItems.annotlistShowScenarios, "", False, "")
            ElseIf NumScenariosShown = 1 And (IsAnnotationInScenario(1, ScenarioMgr.CurrentPathName()) Or IsAnnotationInScenario(2, ScenarioMgr.CurrentPathName())) Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Scenarios", "Show In Current Scenario", NoCheckBox, annotlistItems.annotlistShowScenarios, "", False, "")
            ElseIf NumScenariosShown > 0 Then
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Scenarios", "Show In Some Scenarios", NoCheckBox, annotlistItems.annotlistShowScenarios, "", False, "")
            Else
                RowErr = AddCheckBoxGridRow(GEGrid, "Show Scenarios", "Do Not Show In Any Scenario", NoCheckBox, annotlistItems.annotlistShowScenarios, "", False, "")
            End If
        End With
    End Function
    ''' <summary>
    ''' When the list contains FromScenarioPath by an exact, case-sensitive match, ToScenarioPath is
    ''' appended once and the search stops. Nothing is added when the annotation is shown in all
    ''' scenarios.
    ''' </summary>
    Friend Sub DupShowInScenario(ByRef FromScenarioPath As String, ByRef ToScenarioPath As String) 'Helper routine called by DoDuplicate
        If EXE_Mode Then On Error Resume Next
        If Me.ShowInAllScenarios Then Exit Sub
        Dim intLoop As Integer
        With Me 'Annotation
            For intLoop = 1 To Me.NumScenariosShown
                If mvarScenarioName(intLoop) = (FromScenarioPath) Then
                    Call AddScenario(ToScenarioPath)
                    Exit For
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Moves the box (ObjLineOrBoth 1), the line (2) or both (0) so that no absolute coordinate is
    ''' negative. Absolute coordinates use the same anchor offsets as the True* properties. If
    ''' either X is negative, both ends move right by minus the smaller X, and likewise for Y. The
    ''' result starts at 0 (False) and becomes -1 only when a Y shift is made, so a shift in X alone
    ''' still returns 0.
    ''' </summary>
    Friend Function CheckLocationProblems(ByRef ObjLineOrBoth As Integer) As Integer 'Returns a non zero value if adjusted positions
        'ObjLineorBoth contains the number 0 to 2 indicating which if either the object or the line
        'are to be adjusted. The calling function uses this to set the correct variables for undo/redo.
        If EXE_Mode Then On Error Resume Next
        Dim X1Val As Single
        Dim X2Val As Single
        Dim Y1Val As Single
        Dim Y2Val As Single
        Dim YAdjustmentMade As Single
        Dim PI As Integer
        CheckLocationProblems = False
        If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
            PI = JctIndexFromTag(AnchorObjectTag)
        ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
            PI = PipeIndexFromTag(AnchorObjectTag)
        Else
            PI = 0
        End If

        If ObjLineOrBoth = 0 Or ObjLineOrBoth = 1 Then
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                If PI > 0 Then
                    With JctObj(PI)
                        X1Val = X1 + .CenterX
                        X2Val = X2 + .CenterX
                        Y1Val = Y1 + .CenterY
                        Y2Val = Y2 + .CenterY
                    End With
                Else
                    X1Val = X1
                    X2Val = X2
                    Y1Val = Y1
                    Y2Val = Y2
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                If PI > 0 Then
                    With PipeObj(PI)
                        X1Val = X1 + .Xwksp(1)
                        X2Val = X2 + .Xwksp(1)
                        Y1Val = Y1 + .Ywksp(1)
                        Y2Val = Y2 + .Ywksp(1)
                    End With
                Else
                    X1Val = X1
                    X2Val = X2
                    Y1Val = Y1
                    Y2Val = Y2
                End If
            Else
                X1Val = X1
                X2Val = X2
                Y1Val = Y1
                Y2Val = Y2
            End If
            ' YAdjustmentMade holds the X shift here as well as the Y shift later. For example, an
            ' unanchored box with X1 = -10 and X2 = 30 gets a shift of 10: X1 becomes 0 and X2 is
            ' set to 0 + 40 = 40, which keeps the width. The shift is added to the stored offset,
            ' so an anchored box moves relative to its anchor.
            If X1Val < 0 Or X2Val < 0 Then
                If X1Val < X2Val Then
                    YAdjustmentMade = -X1Val
                Else
                    YAdjustmentMade = -X2Val
                End If
                X1 += YAdjustmentMade
                X2 = X1 + (X2Val - X1Val)
            End If
            If Y1Val < 0 Or Y2Val < 0 Then
                If Y1Val < Y2Val Then
                    YAdjustmentMade = -Y1Val
                Else
                    YAdjustmentMade = -Y2Val
                End If
                Y1 += YAdjustmentMade
                Y2 = Y1 + (Y2Val - Y1Val)
                CheckLocationProblems = -1
            End If
        End If
        If ObjLineOrBoth = 0 Or ObjLineOrBoth = 2 Then
            If AnchorType() = AnnotationAnchorTypeEnum.Pipe Then
                If PI > 0 Then
                    With JctObj(PI)
                        X1Val = LineX1 + .CenterX
                        X2Val = LineX2 + .CenterX
                        Y1Val = LineY1 + .CenterY
                        Y2Val = LineY2 + .CenterY
                    End With
                Else
                    X1Val = LineX1
                    X2Val = LineX2
                    Y1Val = LineY1
                    Y2Val = LineY2
                End If
            ElseIf AnchorType() = AnnotationAnchorTypeEnum.Junction Then
                If PI > 0 Then
                    With PipeObj(PI)
                        X1Val = LineX1 + .Xwksp(1)
                        X2Val = LineX2 + .Xwksp(1)
                        Y1Val = LineY1 + .Ywksp(1)
                        Y2Val = LineY2 + .Ywksp(1)
                    End With
                Else
                    X1Val = LineX1
                    X2Val = LineX2
                    Y1Val = LineY1
                    Y2Val = LineY2
                End If
            Else
                X1Val = LineX1
                X2Val = LineX2
                Y1Val = LineY1
                Y2Val = LineY2
            End If
            ' The line moves by adding the same amount to both points, which keeps its length and
            ' direction unchanged.
            If X1Val < 0 Or X2Val < 0 Then
                If X1Val < X2Val Then
                    YAdjustmentMade = -X1Val
                Else
                    YAdjustmentMade = -X2Val
                End If
                LineX1 += YAdjustmentMade
                LineX2 += YAdjustmentMade
            End If
            If Y1Val < 0 Or Y2Val < 0 Then
                If Y1Val < Y2Val Then
                    YAdjustmentMade = -Y1Val
                Else
                    YAdjustmentMade = -Y2Val
                End If
                LineY1 += YAdjustmentMade
                LineY2 += YAdjustmentMade
                CheckLocationProblems = -1
            End If
        End If
    End Function
    ''' <summary>
    ''' Appends at index NumScenariosShown + 1, growing the array with ReDim Preserve, which also
    ''' works after ClearAllScenarios has set the array to Nothing. No check is made for a path that
    ''' is already in the list.
    ''' </summary>
    Friend Sub AddScenario(ByRef FullPathName As String)
        If EXE_Mode Then On Error Resume Next
        NumScenariosShown = NumScenariosShown + 1
        ReDim Preserve mvarScenarioName(NumScenariosShown)
        mvarScenarioName(NumScenariosShown) = FullPathName
    End Sub
    ''' <summary>
    ''' Returns the X of one barb of an arrowhead. The direction from the line's first point to its
    ''' second is rotated by plus ArrowAngle (ArrowSide 1) or minus ArrowAngle (ArrowSide 2)
    ''' radians, and ArrowSize * 100 units are stepped along it from the start point or back from
    ''' the end point. DeltaX and DeltaY offset only the end the arrow is drawn at.
    ''' </summary>
    Friend Function ArrowX(ByRef EndPoint As Integer, ByRef ArrowSide As Integer, Optional ByRef DeltaX As Single = 0, Optional ByRef DeltaY As Single = 0) As Single
        'EndPoint is 1=Start 2=End
        'ArrowSide is 1=Left 2=Right
        Dim StartX, EndX, StartY, EndY As Single
        Dim slope As Double
        If EndPoint = 1 Then
            StartX = TrueLineX1 + DeltaX
            StartY = TrueLineY1 + DeltaY
            EndX = TrueLineX2
            EndY = TrueLineY2
        Else
            StartX = TrueLineX1
            StartY = TrueLineY1
            EndX = TrueLineX2 + DeltaX
            EndY = TrueLineY2 + DeltaY
        End If
        ' A vertical line would divide by zero in the Atan ratio, so it gets pi/2 (toward larger
        ' Y) or 3*pi/2 directly; when both points coincide the direction is 3*pi/2.
        If StartX = EndX Then
            If StartY < EndY Then
                slope = pi / 2
            Else
                slope = 3 * pi / 2
            End If
        Else
            slope = Math.Atan((EndY - StartY) / (EndX - StartX))
            If StartX > EndX Then slope = slope + pi 'In the 2nd & 4th quadrants.
        End If
        ' For example, with start (0,0), end (100,0), ArrowSize 3 and the default ArrowAngle pi/9,
        ' the slope is 0 and the end barb's X is 100 - 300 * cos(pi/9), about 18.1, for both
        ' sides.
        If EndPoint = 1 Then
            If ArrowSide = 1 Then
                ArrowX = StartX + ArrowSize * Math.Cos(slope + ArrowAngle) * 100
            Else
                ArrowX = StartX + ArrowSize * Math.Cos(slope - ArrowAngle) * 100
            End If
        Else
            If ArrowSide = 1 Then
                ArrowX = EndX - ArrowSize * Math.Cos(slope + ArrowAngle) * 100
            Else
                ArrowX = EndX - ArrowSize * Math.Cos(slope - ArrowAngle) * 100
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same direction finding as ArrowX but returns the barb's Y using Sin. For the ArrowX
    ''' example, side 1 at the end gives 0 - 300 * sin(pi/9), about -102.6, and side 2 gives about
    ''' +102.6.
    ''' </summary>
    Friend Function ArrowY(ByRef EndPoint As Integer, ByRef ArrowSide As Integer, Optional ByRef DeltaX As Single = 0, Optional ByRef DeltaY As Single = 0) As Single
        'EndPoint = 1 for start of Annotation line
        'EndPoint = 2 for End of Annotation line
        'ArrowSide = 1 for Left, 2 for Right
        Dim StartX, EndX, StartY, EndY As Single
        Dim slope As Double
        If EndPoint = 1 Then
            StartX = TrueLineX1 + DeltaX
            StartY = TrueLineY1 + DeltaY
            EndX = TrueLineX2
            EndY = TrueLineY2
        Else
            StartX = TrueLineX1
            StartY = TrueLineY1
            EndX = TrueLineX2 + DeltaX
            EndY = TrueLineY2 + DeltaY
        End If
        If StartX = EndX Then
            If StartY < EndY Then
                slope = pi / 2
            Else
                slope = 3 * pi / 2
            End If
        Else
            slope = Math.Atan((EndY - StartY) / (EndX - StartX))
            If StartX > EndX Then slope = slope + pi
        End If
        If EndPoint = 1 Then
            If ArrowSide = 1 Then
                ArrowY = StartY + ArrowSize * Math.Sin(slope + ArrowAngle) * 100
            Else
                ArrowY = StartY + ArrowSize * Math.Sin(slope - ArrowAngle) * 100
            End If
        Else
            If ArrowSide = 1 Then
                ArrowY = EndY - ArrowSize * Math.Sin(slope + ArrowAngle) * 100
            Else
                ArrowY = EndY - ArrowSize * Math.Sin(slope - ArrowAngle) * 100
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes one comma-separated record whose field order ParseData reads back position by
    ''' position, so any field added here must be read at the same position there. The leading "1.0"
    ''' is read back by ParseData and discarded.
    ''' </summary>
    Friend Overridable Function BuildData() As String
        Dim OutputStr As New Text.StringBuilder
        If EXE_Mode Then On Error Resume Next
        With OutputStr
            .Append("1.0")
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(OwnerForm)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(AnchorType)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(AnchorObjectTag)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowOnVR)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowInAllScenarios)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(NumScenariosShown)))
            Dim intLoop As Integer
            For intLoop = 1 To NumScenariosShown
                ' Scenario paths pass through RemoveFluidComma before writing, and ParseData
                ' undoes this with AddFluidComma.
                .Append("," & RemoveFluidComma(mvarScenarioName(intLoop), "", False))
            Next intLoop
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(Locked)))
            ' A fixed placeholder in the slot where ParseData reads WasSelected and discards it;
            ' the literal 2 written four fields later fills the slot read into Ibias.
            .Append("," & CommonNumbers.CDecimalWrite("False"))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(X1)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(X2)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(Y1)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(Y2)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(2)))
            ' The line's coordinates are written in the order X2, X1, Y2, Y1, and ParseData reads
            ' them in that same order.
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineX2)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineX1)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineY2)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineY1)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(TextShow)))
            ' Colours are written with ColorTranslator.ToOle, which drops the alpha channel; the
            ' fill alpha is written as its own field near the end.
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(System.Drawing.ColorTranslator.ToOle(TextColor))))
            .Append("," & TextFont.Name.Trim)
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(TextFont.Size)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(TextFont.Style)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(TextFont.Italic)))
            ' Text passes through RemoveFluidComma and then RemoveNotesCRLF with character codes
            ' 21 and 22. ParseData reverses this with AddFluidComma and then AddNotesCRLF using
            ' 22, or 20 for older files.
            .Append("," & RemoveNotesCRLF(RemoveFluidComma(Text, Convert.ToChar(21), False), Convert.ToChar(22), False))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShapeShow)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(Shape)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(BorderStyle)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(BorderThickness)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(BorderCornerRadius)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(System.Drawing.ColorTranslator.ToOle(BorderColor))))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(System.Drawing.ColorTranslator.ToOle(ShapeColor))))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineShow)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineStyle)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(LineThickness)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(System.Drawing.ColorTranslator.ToOle(LineColor))))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ArrowAtStart)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ArrowAtEnd)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ArrowSize)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ArrowStyle)))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(ArrowAngle)))
            .Append("," & Image)
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(WorkspaceKeepInBack)))
            ' CInt of a Boolean gives -1 for True and 0 for False.
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(CInt(ImageStretch))))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(CInt(ImageKeepAspectRatio))))
            .Append("," & CommonNumbers.CDecimalWrite(ToSTR(TextAlignment)))
            .Append("," & ToSTR(mFillColorTransparency))
            .Append("," & ToSTR(WorkspaceAllowSelect))
            .Append("," & ToSTR(ID))
            .Append("," & RemoveFluidComma(Name, "", True))
        End With
        Return OutputStr.ToString
    End Function

    ''' <summary>
    ''' Renames only the first exactly matching entry, a case-sensitive match unlike RemoveScenario,
    ''' and does nothing when the annotation is shown in all scenarios.
    ''' </summary>
    Friend Sub ChangeScenarioName(ByRef OldName As String, ByRef NewName As String)
        If EXE_Mode Then On Error Resume Next
        Dim intLoop As Integer
        If ShowInAllScenarios Then Exit Sub
        For intLoop = 1 To NumScenariosShown
            If mvarScenarioName(intLoop) = OldName Then
                mvarScenarioName(intLoop) = NewName
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drops the array and the count but leaves ShowInAllScenarios unchanged; AddScenario can
    ''' rebuild the list from this state.
    ''' </summary>
    Friend Sub ClearAllScenarios()
        NumScenariosShown = 0
        mvarScenarioName = Nothing
    End Sub

    ''' <summary>
    ''' Copies by serialising OtherAnnotation with BuildData and parsing that text into this object,
    ''' so only fields BuildData writes are copied. Selected, LineClicked, ImageIndex and
    ''' NumPopUpLines keep this object's own values, and the property setters ParseData assigns run
    ''' here too.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherAnnotation As Annotation) 'Replaces the data in this object with that of OtherAnnotation
        If EXE_Mode Then On Error Resume Next
        Dim AnnotationOutput As String = OtherAnnotation.BuildData
        Me.ParseData(AnnotationOutput, appNumbers.appNumberCurrent, 0)
    End Sub

    ''' <summary>
    ''' Reads a record in BuildData's field order, with Sptr as the 1-based read position shared by
    ''' the Get*Data helpers. OrigFileAppNum and OrigFileVer select conversions for older files. An
    ''' empty string returns at once with nothing changed. On return DataString holds only the text
    ''' after the last field read, so a caller can go on parsing from it.
    ''' </summary>
    Friend Overridable Sub ParseData(ByRef DataString As String,
      Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent,
     Optional ByRef OrigFileVer As Single = 0)
        With Me 'Annotation
            Dim ColorDW, TextColorDW, Ibias, ParsingError As Integer
            Dim Temp1, TwipsValue As Single
            Dim s As String
            Dim Sindex As Integer
            Dim TitanBeta3AndEarlier As Boolean
            ' And binds tighter than Or in Visual Basic, so this is true for any one of the listed
            ' application and version pairs. Such files get twips converted to pixels and the
            ' older text translation below.
            If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer <= 7 Or OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer <= 4 Or OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4 Or OrigFileAppNum = appNumbers.appNumberMercury And OrigFileVer <= 4 Or OrigFileAppNum = appNumbers.appNumberTitan And OrigFileVer <= 4 Then
                TitanBeta3AndEarlier = True
            Else
                TitanBeta3AndEarlier = False
            End If
            If EXE_Mode Then On Error Resume Next
            If DataString = "" Then Exit Sub 'Test for annotation label which was added in 1.46
            Dim Sptr As Integer = 1
            Dim Sm As Integer = 0
            ' The first field is the record's leading marker; it is read into Temp1 and not used.
            Call GetSingleData(DataString, Sptr, Sm, Temp1, ParsingError)

            Call GetIntegerData(DataString, Sptr, Sm, OwnerForm, ParsingError)
            ' AnchorType is read before AnchorObjectTag because the tag setter uses it to choose
            ' between the pipe and junction lookup.
            Call GetIntegerData(DataString, Sptr, Sm, AnchorType, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, AnchorObjectTag, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ShowOnVR, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ShowInAllScenarios, ParsingError)
            ' For these exact versions, all-scenarios is forced on (-1) whatever value the file
            ' holds.
            If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer = 13 Or OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer = 10 Or OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer = 10 Or OrigFileAppNum = appNumbers.appNumberXStream And OrigFileVer = 3 Then 'Prior to MCT 1.03, Show in scenario "missed" the Base
                ShowInAllScenarios = -1
            End If
            Call GetIntegerData(DataString, Sptr, Sm, NumScenariosShown, ParsingError)
            ' The array is sized to the count and filled from index 1. With a count of 0 the
            ' previous array stays in place but is ignored by every reader.
            If NumScenariosShown > 0 Then
                ReDim mvarScenarioName(NumScenariosShown)
                For Sindex = 1 To NumScenariosShown
                    Call GetStringData(DataString, Sptr, Sm, s, ParsingError, True)
                    mvarScenarioName(Sindex) = AddFluidComma(s, False)
                Next Sindex
            End If
            Call GetIntegerData(DataString, Sptr, Sm, Locked, ParsingError)
            Dim WasSelected As Boolean = True
            ' Reads the slot BuildData fills with a fixed False; the value read is not applied
            ' anywhere.
            Call GetIntegerData(DataString, Sptr, Sm, WasSelected, ParsingError)
            If TitanBeta3AndEarlier Then
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                ' X1 is assigned before X2 (and Y1 before Y2) because the X2 and Y2 setters work
                ' relative to the current Left and Top.
                X1 = Graphics.ConvertTwipsToPixelsX(TwipsValue)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                X2 = Graphics.ConvertTwipsToPixelsX(TwipsValue)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                Y1 = Graphics.ConvertTwipsToPixelsY(TwipsValue)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                Y2 = Graphics.ConvertTwipsToPixelsY(TwipsValue)
                Call GetIntegerData(DataString, Sptr, Sm, Ibias, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                LineX2 = Graphics.ConvertTwipsToPixelsX(TwipsValue)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                LineX1 = Graphics.ConvertTwipsToPixelsX(TwipsValue)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                LineY2 = Graphics.ConvertTwipsToPixelsY(TwipsValue)
                Call GetSingleData(DataString, Sptr, Sm, TwipsValue, ParsingError)
                LineY1 = Graphics.ConvertTwipsToPixelsY(TwipsValue)
            Else
                Call GetSingleData(DataString, Sptr, Sm, X1, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, X2, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, Y1, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, Y2, ParsingError)
                Call GetIntegerData(DataString, Sptr, Sm, Ibias, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, LineX2, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, LineX1, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, LineY2, ParsingError)
                Call GetSingleData(DataString, Sptr, Sm, LineY1, ParsingError)
            End If
            Call GetIntegerData(DataString, Sptr, Sm, TextShow, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, TextColorDW, ParsingError)
            TextColor = System.Drawing.ColorTranslator.FromOle(TextColorDW)
            Dim TextFontName As String = ""
            Dim TextFontPointSize As Single = 0
            Dim TextFontStyle As FontStyle = FontStyle.Regular
            Dim TextFontItalic As Boolean = False
            Call GetStringData(DataString, Sptr, Sm, TextFontName, ParsingError, True)
            Call GetSingleData(DataString, Sptr, Sm, TextFontPointSize, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, TextFontStyle, ParsingError)
            Call GetBooleanData(DataString, Sptr, Sm, TextFontItalic, ParsingError)
            ' A style of -1 takes the style of the workspace preference font. An empty font name
            ' replaces name, size and style with the main form's font family at 12 pt regular,
            ' overriding any style chosen just before.
            If TextFontStyle = -1 Then TextFontStyle = WorkspacePref.WkspFont.Style
            If TextFontName = "" Then
                TextFontName = FORMMDI.Font.FontFamily.Name
                TextFontPointSize = 12
                TextFontStyle = FontStyle.Regular
            End If
            TextFont = New Font(TextFontName, TextFontPointSize, TextFontStyle)
            Call GetStringData(DataString, Sptr, Sm, s, ParsingError, False) 'read text
            If TitanBeta3AndEarlier Then Text = AddNotesCRLF(AddFluidComma(s, True), Convert.ToChar(20), False) Else Text = AddNotesCRLF(AddFluidComma(s, False), Convert.ToChar(22), False)  ' with the AddFluidComma and RemoveFluidComma routines doing 2 way character translations Annotation.Text values with commas are no longer an issue
            Call GetIntegerData(DataString, Sptr, Sm, ShapeShow, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, Shape, ParsingError)
            If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer <= 12 Or OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer <= 9 Or OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 9 Or OrigFileAppNum = appNumbers.appNumberXStream And OrigFileVer <= 2 Then Shape = Annotation.AnnotationShapeEnum.Rectangle 'all circle annotations in older files are treated as rectangles.
            Call GetIntegerData(DataString, Sptr, Sm, BorderStyle, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, BorderThickness, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, BorderCornerRadius, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ColorDW, ParsingError)
            BorderColor = System.Drawing.ColorTranslator.FromOle(ColorDW)
            Call GetIntegerData(DataString, Sptr, Sm, ColorDW, ParsingError)
            ShapeColor = System.Drawing.ColorTranslator.FromOle(ColorDW)
            Call GetIntegerData(DataString, Sptr, Sm, LineShow, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, LineStyle, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, LineThickness, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ColorDW, ParsingError)
            LineColor = System.Drawing.ColorTranslator.FromOle(ColorDW)
            Call GetIntegerData(DataString, Sptr, Sm, ArrowAtStart, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ArrowAtEnd, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ArrowSize, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, ArrowStyle, ParsingError)
            Call GetSingleData(DataString, Sptr, Sm, ArrowAngle, ParsingError)
            Call GetStringData(DataString, Sptr, Sm, Image, ParsingError, False)
            Call GetIntegerData(DataString, Sptr, Sm, WorkspaceKeepInBack, ParsingError)
            Call GetBooleanData(DataString, Sptr, Sm, ImageStretch, ParsingError)
            Call GetBooleanData(DataString, Sptr, Sm, ImageKeepAspectRatio, ParsingError)
            Call GetIntegerData(DataString, Sptr, Sm, TextAlignment, ParsingError)
            ' ContentAlignment has no member with value 0, so a zero alignment becomes TopLeft.
            If TextAlignment = 0 Then TextAlignment = ContentAlignment.TopLeft
            Call GetIntegerData(DataString, Sptr, Sm, mFillColorTransparency, ParsingError)
            If ParsingError = 1 Then mFillColorTransparency = 255 'in any case we do not want to make annotations transparent.
            ' FromOle already gave ShapeColor alpha 255, so only a lower alpha needs reapplying.
            ' For example, a saved 128 makes ShapeColor ARGB(128, r, g, b), and the ShapeColor
            ' setter stores 128 back into mFillColorTransparency.
            If mFillColorTransparency = 255 Then
                'do nothing
            Else
                'keep in mind that the default fill color of annotation is white (A= 255, R=255, G=255, B=255).
                ShapeColor = Color.FromArgb(mFillColorTransparency, ShapeColor)
            End If
            Call GetBooleanData(DataString, Sptr, Sm, WorkspaceAllowSelect, ParsingError)
            ' Any nonzero ParsingError at this point makes the annotation selectable in the
            ' workspace.
            If ParsingError Then WorkspaceAllowSelect = True
            Call GetIntegerData(DataString, Sptr, Sm, ID, ParsingError)
            Call GetStringData(DataString, Sptr, Sm, s, ParsingError, True)
            Name = AddFluidComma(s, True)

            GoAnnotation.Line.SetInitialLineAlign() 'NOTE: Line created with the call to SetInitialLineAlign must be attached to the LineX1,Y1 and LineX2,Y2 or it will move
            DataString = DataString.Substring(Sptr - 1) 'this is encountered at Annotation and DrawingShape Parsedata
        End With
    End Sub

    Function GetMaxID() As Integer 'Added in MCT 1.46 to get a unique annotation ID

    End Function
    ''' <summary>
    ''' Applies the defaults for a newly wrapped view and needs GoAnnotation already set, since
    ''' Locked, LineShow and the line and arrow setters write to it. True stored in the Integer
    ''' fields ShowOnVR and ShowInAllScenarios becomes -1, and the ArrowAngle of pi/9 radians is 20
    ''' degrees.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        OwnerForm = 1
        AnchorType() = AnnotationAnchorTypeEnum.Workspace
        AnchorObjectTag = 0
        ShowOnVR = True
        ShowInAllScenarios = True
        NumScenariosShown = 0
        Locked = False
        LineShow = False
        LineStyle = System.Drawing.Drawing2D.DashStyle.Solid 'vbSolid
        LineThickness = 1
        LineColor = Color.Black
        ArrowAtStart = False
        ArrowAtEnd = True
        ArrowSize = 3
        ArrowStyle = -1
        ArrowAngle = pi / 9
        Selected = False
        ImageIndex(1) = 0
        ImageIndex(2) = 0
    End Sub
    ''' <summary>
    ''' Wraps an existing view object, links it back to this annotation, then applies the defaults;
    ''' the links must come first because the defaults write through GoAnnotation.
    ''' </summary>
    Friend Sub New(annot As AFTView_Annotation)
        GoAnnotation = annot
        annot.AFTAnnotation = Me
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Creates a fresh view object and links the two both ways, but does not run
    ''' Class_Initialize_Renamed. Only the field and property initialisers and the view's own
    ''' defaults apply.
    ''' </summary>
    Friend Sub New()
        Dim v = New AFTView_Annotation()
        GoAnnotation = v
        v.AFTAnnotation = Me
    End Sub

End Class
