' Hosts the visual report window: a diagram view (DiagramVR) that shows pipe and junction labels,
' a title, a legend and annotations, plus a time-step slider for transient results. The mouse
' handlers on DiagramVR run a small mode machine. The mode is stored in mvarVisualReportMode, and
' the VisualReportMode property also syncs toolbar buttons and swaps the diagram's pan tool for
' its default tool. In Annotate mode, mouse down creates an annotation, mouse move sizes it and
' mouse up hands it to a modal annotation editor. After most mouse actions, StoreTextLocations
' copies the title and legend positions into VisualOutput, and UpdateLabelLocations writes label
' positions back onto the pipe and junction objects. Moving the slider turns its value into a step
' and a time and redraws either the color map or the parameter text; SetUnitConversionFactors
' gives a scale and offset for a transient output parameter.
Partial Friend Class VisualReport_Form
    Inherits System.Windows.Forms.Form
    '--Global declarations for option data
    Friend LBL_ObjText As List(Of AFTDiagramLabel) = New List(Of AFTDiagramLabel)
    ''' <summary>
    ''' Title text object on the diagram; StoreTextLocations copies its Left and Top into
    ''' VisualOutput after mouse and drag events.
    ''' </summary>
    Friend LBL_Title As GoAFTText = New GoAFTText
    ''' <summary>
    ''' Legend object on the diagram; its Left and Top are copied into VisualOutput the same way as
    ''' the title's.
    ''' </summary>
    Friend PIC_Legend As GoAFTLegend = New GoAFTLegend

    ''' <summary>
    ''' With DragY, the offset between a control's corner and the grab point, subtracted from the
    ''' drop point in vw_DragDrop so the control keeps its position relative to the cursor.
    ''' </summary>
    Private DragX As Single
    Private DragY As Single
    Friend ActiveObject As Integer
    Private OtherObject As Integer

    ''' <summary>
    ''' Index into ComponentData.AnnotationMgr of the annotation last hit or selected, with 0
    ''' meaning none; vw_MouseDown and vw_MouseUp1 set it, getAnnotationIndex reads it and
    ''' ClearAnnotationIndex resets it.
    ''' </summary>
    Private AnnotationObject As Integer

    ''' <summary>
    ''' Set to 1 when the form initializes.
    ''' </summary>
    Friend Zoom As Single
    Friend ReadyToUpdate As Boolean
    ''' <summary>
    ''' Page margins; Form_Initialize_Renamed sets all four to -1.
    ''' </summary>
    Friend MarginLeft As Integer
    Friend MarginRight As Integer
    Friend MarginTop As Integer
    Friend MarginBottom As Integer
    ''' <summary>
    ''' Page and print options stored as integers; Form_Initialize_Renamed resets the fit,
    ''' black-and-white, background picture and grid options to 0.
    ''' </summary>
    Friend Orientation As Integer '   default 0
    Friend PaperSize As Integer  '    default 0
    Friend PaperBin As Integer ' default 0
    Friend DeviceName As String
    Friend AllBW As Integer '       default 0
    Friend PrintBWIcons As Integer ' default 0

    Friend FitToPage As Integer '   default 0
    Friend HCenter As Integer
    Friend VCenter As Integer

    Friend PrintBackgroundPicture As Integer '   default 0
    Friend PrintGrid As Integer '       default 0

    ''' <summary>
    ''' Backing field for ContentExists; only the property setter writes it, so the toolbar buttons
    ''' stay in step with it.
    ''' </summary>
    Private mvarContentExists As Boolean
    ''' <summary>
    ''' Reset to 0 when the form initializes.
    ''' </summary>
    Friend MaxImageControlIndex As Integer

    '--------------

    Dim AnchorX As Single
    ''' <summary>
    ''' With AnchorX, the mouse-down point in converted user coordinates; AnnotationDragDrop
    ''' measures the move delta from this point.
    ''' </summary>
    Dim AnchorY As Single
    Dim OldDeltaX As Single
    Dim OldDeltaY As Single
    Dim HandleAnchorX As Single
    Dim HandleAnchorY As Single
    ''' <summary>
    ''' Set True by vw_MouseDown only when the click lands on an annotation, and cleared at the
    ''' start of every such mouse down.
    ''' </summary>
    Dim FirstGraphic As Boolean
    ''' <summary>
    ''' Set by Form_KeyDown when Escape is pressed; the next vw_MouseDown consumes it and puts the
    ''' mode back to None before handling the click.
    ''' </summary>
    Dim EscapeKeyPressed As Boolean

    ''' <summary>
    ''' Backing field for VisualReportMode. The DiagramVR mouse handlers read this field directly,
    ''' and reading it has none of the tool or toolbar side effects of the property setter.
    ''' </summary>
    Private mvarVisualReportMode As GlobalDeclarations.visualReportModeEnum

    ''' <summary>
    ''' Reset to False when the form initializes.
    ''' </summary>
    Private mvarAnnotationCreationEnabled As Boolean
    ''' <summary>
    ''' Time step index, equal to the slider value times TransientControl.Frequency; SetupSlider
    ''' falls back to it when no step is passed.
    ''' </summary>
    Friend CurrentStep As Integer
    ''' <summary>
    ''' Simulation time for CurrentStep, computed in SLD_TimeStep_Change as step times TimeStep plus
    ''' StartTime.
    ''' </summary>
    Friend CurrentTime As Single

    ''' <summary>
    ''' True only while SetupSlider runs, so that the ValueChanged event raised by setting the
    ''' slider range and value skips the redraw.
    ''' </summary>
    Private SliderSetupActive As Boolean

    ''' <summary>
    ''' Object picked by a left mouse down in None mode; on mouse up the selection is cleared if
    ''' this object is a junction or pipe.
    ''' </summary>
    Private SelectedGoObject As Northwoods.Go.GoObject

    ''' <summary>
    ''' Sets the current annotation index back to 0, so later drag and index reads act on no
    ''' annotation.
    ''' </summary>
    Friend Sub ClearAnnotationIndex()
        AnnotationObject = 0
    End Sub

    ''' <summary>
    ''' The setter enables or disables the legend, font, font size, copy and zoom toolbar buttons to
    ''' match the value, then stores it; the getter only returns the stored value.
    ''' </summary>
    Friend Property ContentExists() As Boolean
        Get
            ContentExists = mvarContentExists
        End Get
        Set(value As Boolean)
            FORMMenus.TB_VR_LEGEND.Enabled = value
            FORMMenus.TB_VR_FONTS.Enabled = value
            FORMMenus.TB_VR_FONT_INC.Enabled = value
            FORMMenus.TB_VR_FONT_DEC.Enabled = value
            FORMMenus.tb_VR_Copy.Enabled = value
            FORMMenus.TB_ZOOMHEADER_VR.Enabled = value

            mvarContentExists = value
        End Set
    End Property

    ''' <summary>
    ''' Every assignment, even of the current value, first resets the pan and point buttons and then
    ''' acts on the mode: Annotate only checks both create-annotation buttons, Pan installs and
    ''' starts a new pan tool, and any other value stops the current tool and restarts DiagramVR's
    ''' default tool.
    ''' </summary>
    Friend Property VisualReportMode() As GlobalDeclarations.visualReportModeEnum
        Get
            VisualReportMode = mvarVisualReportMode
        End Get
        Set(ByVal value As GlobalDeclarations.visualReportModeEnum)
            mvarVisualReportMode = value
            FORMMenus.tsbPanVR.Checked = False
            FORMMenus.tsbPointVR.Checked = True

            ' Annotate mode leaves DiagramVR's current tool in place; only the create-annotation
            ' buttons change.
            If value = GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate Then
                FORMMenus.tb_VR_Create_Annotation.Checked = True
                FORMMenus.tb_Edit_CreateAnnotation.Checked = True
            Else
                FORMMenus.tb_VR_Create_Annotation.Checked = False
                FORMMenus.tb_Edit_CreateAnnotation.Checked = False

                If value = GlobalDeclarations.visualReportModeEnum.visualreportModePan Then
                    ' A new pan tool instance is created on every switch to Pan mode.
                    DiagramVR.Tool = New RENVEVIAPan(DiagramVR)
                    DiagramVR.Tool.Start()
                    FORMMenus.tsbPanVR.Checked = True
                    FORMMenus.tsbPointVR.Checked = False
                Else
                    ' Stop is called on whichever tool is current, including a pan tool installed
                    ' earlier, before the default tool replaces it.
                    DiagramVR.Tool.Stop()
                    DiagramVR.Tool = DiagramVR.DefaultTool
                    DiagramVR.Tool.Start()
                    FORMMenus.tsbPanVR.Checked = False
                    FORMMenus.tsbPointVR.Checked = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the form's starting state. ContentExists and VisualReportMode are assigned through
    ''' their properties, so this also disables the content toolbar buttons and restarts the
    ''' diagram's default tool; FORMMenus and DiagramVR must therefore already exist. CurrentVRImage
    ''' is set to -1.
    ''' </summary>
    Private Sub Form_Initialize_Renamed()
        Zoom = 1
        ReadyToUpdate = False
        ContentExists = False
        MarginLeft = -1
        MarginRight = -1
        MarginTop = -1
        MarginBottom = -1
        FitToPage = 0
        AllBW = 0
        PrintBWIcons = 0
        VisualOutput.CurrentVRImage = -1
        MaxImageControlIndex = 0

        PrintBackgroundPicture = 0

        PrintGrid = 0
        EscapeKeyPressed = False
        VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeNone
        mvarAnnotationCreationEnabled = False

    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down, giving 1 for Shift, 2 for
        ' Control and 4 for Alt, summed when several modifiers are held; for example Ctrl+Shift
        ' gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' In EXE mode, a runtime error in this handler is skipped and execution goes on with the
        ' next statement.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ' Escape first hides the magnifier if it exists and is showing. Without Ctrl, Escape also
        ' reaches the ElseIf chain below and sets EscapeKeyPressed.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If GlobalDeclarations.FormMagnifierVR Is Nothing Then
            ElseIf GlobalDeclarations.FormMagnifierVR.MagnifierVisible Then
                MagnifierShowOrHide()
            End If
        End If
        ' A key press makes this window the active primary window in the main frame if it is not
        ' already.
        If FORMMDI.PrimaryWindowActive <> GlobalDeclarations.PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then FORMMDI.ActiveContentChanged(Me)

        ' The Ctrl combinations are tested first, so a plain key reaches the Enter, Escape and F10
        ' branches only when Ctrl is not held.
        If (eventArgs.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.Add Then
            FORMMenus.DoZoom(1, DiagramVR)
        ElseIf (eventArgs.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.Subtract Then
            FORMMenus.DoZoom(-1, DiagramVR)
        ElseIf (eventArgs.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.Home Then
            FORMMenus.DoZoom("Fit", DiagramVR)
        ElseIf (eventArgs.Control) And (eventArgs.KeyCode = System.Windows.Forms.Keys.NumPad0 Or eventArgs.KeyCode = System.Windows.Forms.Keys.D0) Then
            FORMMenus.DoZoom("100", DiagramVR)
        ElseIf (eventArgs.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
            ' Scrolling left or up is not followed by a bounds check; only right and down call
            ' AFTCheckBounds.
            DiagramVR.ScrollLine(-1, 0)
        ElseIf (eventArgs.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
            DiagramVR.ScrollLine(1, 0)
            DiagramVR.AFTCheckBounds()
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DiagramVR.ScrollLine(0, -1)
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            DiagramVR.ScrollLine(0, 1)
            DiagramVR.AFTCheckBounds()
        ElseIf KeyCode = System.Windows.Forms.Keys.Enter Then
            Exit Sub
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            EscapeKeyPressed = True
        ElseIf KeyCode = System.Windows.Forms.Keys.F10 And GlobalDeclarations.EXE_Mode Then
            Dim MenuFilePath As String
            MenuFilePath = CommonFiles.BuildFilePath("DEVELOPERTITAN.TB", 1, 0)
            If CommonFiles.FileExists(MenuFilePath) Then
                FORMMDI.SetupAllToolbarCombos()
                FileIO_Mod.Read_INI_LastFiles()

                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies fonts, builds the window icon from the visual report toolbar image, docks the
    ''' toolbar, tags the form with its window type for code that checks Tag, hides the animation
    ''' bar and brings the panel to the front.
    ''' </summary>
    Friend Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call SetFonts(Me)

        Dim Animation As New Bitmap(FORMMenus.tb_Window_VisualReport.Image)
        Me.Icon = IconFromBitmap(Animation)

        AFTBarModule.AddToolBar(StandaloneBarDockControl1, FORMMenus.tsb_Visual_Report)
        Me.Tag = PrimaryWindowEnum.VISUAL_REPORT_WINDOW
        barAnimate.Visible = False
        AftPanel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Reloads the animation images in the order play, record, stop, pause, which fixes their image
    ''' indices at 0 to 3, then refreshes each link of the animation bar so it picks up the new
    ''' list.
    ''' </summary>
    Private Sub SetupBarManager()

        ImageList1.Images.Clear()
        ImageList1.Images.Add(My.Resources.aft16_animationPlay)
        ImageList1.Images.Add(My.Resources.aft16_animationRecord)
        ImageList1.Images.Add(My.Resources.aft16_animationStop)
        ImageList1.Images.Add(My.Resources.aft16_animationPause)
        BarManager1.Images = ImageList1

        ' Populate List
        Dim LinkIndex As Integer
        For LinkIndex = 0 To barAnimate.ItemLinks.Count - 1
            barAnimate.ItemLinks(LinkIndex).Refresh()
        Next
    End Sub

    ''' <summary>
    ''' Losing focus resets the mode to None and hides the visual report toolbar, then fills in the
    ''' direction text. Str puts a leading space before a positive number, which separates the app
    ''' name from the version.
    ''' </summary>
    Private Sub Form_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeNone
        FORMMDI.tsb_Visual_Report.Visible = False

        LBL_Directions.Text = "In " & GetAppNameFromNumber(GetAppNumber("")) & Str(GetAppVersion("")) & ", Visual Report is now incorporated into the Workspace through the Workspace Layers feature set."
        ' Only app numbers 9 and 20 get the layer-settings link text; the link area covers 4
        ' characters starting at character offset 139 of that text.
        If GetAppNumber("") = 9 Or GetAppNumber("") = 20 Then
            LinkLBL_ViewBaseLayer.Text = "Output Parameters, Color Maps, Animations, and other Visual Report features can now be viewed directly on the Workspace with Layers. Click here to view Layer Settings for the All Objects Layer."
            LinkLBL_ViewBaseLayer.LinkArea = New LinkArea(139, 4)
        End If

        If ConvertedVRParamLayerCreated Then
            LinkLBL_VRLayers.Visible = True
        End If
    End Sub

    Private Sub Form_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Try
        Catch ex As System.Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Places Source at the drop point minus the grab offset, converted from twips to pixels.
    ''' BoundsSpecified limits the change to X and Y, so the zero width and height are ignored.
    ''' </summary>
    Private Sub vw_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef y As Single)
        Source.SetBounds(CInt(ConvertTwipsToPixelsX(X - DragX)), CInt(ConvertTwipsToPixelsY(y - DragY)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
    End Sub

    ''' <summary>
    ''' Mouse coordinates are converted from pixels to user units with fixed scale arguments.
    ''' tmpMode starts as the current mode and is assigned back at the end, so a click that matches
    ''' no branch (for example a right click) reassigns the same mode and runs the setter again.
    ''' </summary>
    Private Sub vw_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim X As Single = ConvertFromPixelsUserX(eventArgs.X, 0, 6345, 423)
        Dim y As Single = ConvertFromPixelsUserY(eventArgs.Y, 0, 3435, 229)
        Dim tmpMode As GlobalDeclarations.visualReportModeEnum
        tmpMode = VisualReportMode

        FirstGraphic = False
        If EscapeKeyPressed = True Then
            EscapeKeyPressed = False
            VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeNone
        End If

        If eventSender.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Any left click first hides the annotation handles.
            Call ComponentData.AnnotationMgr.HideHandles(2)
            Select Case VisualReportMode
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate
                    tmpMode = GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate
                    AnchorX = X
                    AnchorY = y
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeNone
                    AnchorX = X
                    AnchorY = y
                    ' FindAnnotationClick returns the index of the annotation under the point, or
                    ' 0 when none is hit.
                    AnnotationObject = ComponentData.AnnotationMgr.FindAnnotationClick(2, X, y)
                    If AnnotationObject = 0 Then
                        tmpMode = GlobalDeclarations.visualReportModeEnum.visualreportModeSizeAnnotation
                    Else
                        VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate
                        ComponentData.AnnotationMgr(AnnotationObject).LineClicked = True
                    End If
                    ' When nothing was hit, the mode becomes None and the method returns early, so
                    ' the tmpMode set a few lines up is never applied.
                    If AnnotationObject = 0 Then
                        VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeNone
                        Exit Sub
                    Else
                        ' A hit annotation is selected unless it already is, marked as
                        ' line-clicked, and the click ends in GroupDrag mode.
                        tmpMode = GlobalDeclarations.visualReportModeEnum.visualreportModeGroupDrag
                        With ComponentData.AnnotationMgr(AnnotationObject)
                            If .Selected Then
                            Else
                                ComponentData.AnnotationMgr.SelectAnnotation(2, AnnotationObject)
                            End If
                        End With
                        FirstGraphic = True
                        ComponentData.AnnotationMgr(AnnotationObject).LineClicked = True

                    End If
            End Select
        End If
        VisualReportMode = tmpMode
    End Sub

    Private Sub VSDraw1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef y As Single)
    End Sub

    ''' <summary>
    ''' Returns the annotation index last set by the mouse handlers, or 0 when none is current.
    ''' </summary>
    Friend Function getAnnotationIndex() As Integer
        getAnnotationIndex = AnnotationObject
    End Function

    ''' <summary>
    ''' Moves the current annotation by the distance from the anchor to the drop point; for example,
    ''' anchor (100, 50) and drop (130, 45) give a move of (30, -5).
    ''' </summary>
    Private Sub AnnotationDragDrop(ByRef Shift As Integer, ByRef X As Single, ByRef y As Single)
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        Dim DeltaX As Single
        Dim DeltaY As Single

        DeltaX = X - AnchorX
        DeltaY = y - AnchorY

        ' A zero move returns here, so the mode is left unchanged; any nonzero move ends with the
        ' mode set to None, whether or not an annotation was moved.
        If DeltaX = 0 And DeltaY = 0 Then Exit Sub

        If AnnotationObject > 0 Then
            Call ComponentData.AnnotationMgr.MoveAnnotation(AnnotationObject, DeltaX, DeltaY)
        End If

        VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeNone
    End Sub

    ''' <summary>
    ''' Turns the slider value into CurrentStep and CurrentTime, then redraws unless SetupSlider is
    ''' running. For example, value 4, Frequency 5, TimeStep 0.01 and StartTime 0 give step 20 and
    ''' time 0.2. The wait cursor is shown for the redraw and the previous cursor is restored
    ''' afterwards.
    ''' </summary>
    Private Sub SLD_TimeStep_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SLD_TimeStep.ValueChanged
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim tmpCursor As System.Windows.Forms.Cursor

        tmpCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        With SLD_TimeStep
            CurrentStep = .Value * ComponentData.TransientControl.Frequency
            CurrentTime = CurrentStep * ComponentData.TransientControl.TimeStep + ComponentData.TransientControl.StartTime
        End With

        If SliderSetupActive Then
        Else
            ' The color map is drawn only when the current image has a color map and bit 3 of the
            ' color map options is set; otherwise the parameter values are placed on the diagram
            ' as text.
            If VisualOutput.VRColorMaps(VisualOutput.CurrentVRImage) > 0 And GetBit(3, VisualOutput.VRColorMapOptions) Then
                DisplayVisualReport(False, CurrentStep, True)
            Else
                PlaceVRParameterValueTextOnDiagram(False, CurrentStep, True)
            End If
        End If

        ' The time label is refreshed even during slider setup, so it always matches the slider.
        SLD_TimeStep_Scroll(SLD_TimeStep, New System.EventArgs())

        System.Windows.Forms.Cursor.Current = tmpCursor

    End Sub

    ''' <summary>
    ''' Computes the step the same way as the change handler and sets the label to the language
    ''' object's "Time" string, a colon and the formatted time text from the output form.
    ''' </summary>
    Friend Sub SLD_TimeStep_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SLD_TimeStep.Scroll
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim TimeStep As Integer
        Dim tmpText As String
        Dim FinalString As String

        With SLD_TimeStep
            TimeStep = .Value * ComponentData.TransientControl.Frequency
        End With
        FinalString = ""
        tmpText = GlobalDeclarations.FORMOutput.CurrentTimeText(TimeStep, True)

        FinalString = GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ": " & tmpText

        LBL_TimeStep.Text = FinalString

    End Sub

    ''' <summary>
    ''' Rebuilds the slider range and positions it without triggering a redraw. TimeStep is ByRef,
    ''' so a caller that passes -1 gets its variable overwritten with CurrentStep.
    ''' </summary>
    Friend Sub SetupSlider(Optional ByRef TimeStep As Integer = -1)
        Dim ScrollBarSteps As Integer
        Dim i As Integer

        SliderSetupActive = True

        Dim ProposedSteps As Integer
        ProposedSteps = 50

        If (TimeStep = -1) Then TimeStep = CurrentStep

        With SLD_TimeStep
            ' Finds the smallest spacing i, starting at 1, for which the number of slider
            ' positions divided by i is at most 50. For example, 1000 steps at Frequency 2 give
            ' 500 positions, so i becomes 10.
            Do
                i = i + 1
            Loop Until ComponentData.TransientControl.TotalTimeSteps / ComponentData.TransientControl.Frequency / i <= ProposedSteps

            .TickFrequency = i
            .LargeChange = i
            .SmallChange = i

            .Minimum = 0

            ' The maximum is the rounded count of slider positions, or 1 when that count is not
            ' positive.
            ScrollBarSteps = NearLong(ComponentData.TransientControl.TotalTimeSteps / ComponentData.TransientControl.Frequency, False)
            If ScrollBarSteps > 0 Then
                .Maximum = ScrollBarSteps
            Else
                .Maximum = 1
            End If

            ' Integer division drops any remainder: step 37 with Frequency 5 gives value 7. The
            ' ValueChanged event this raises then sets CurrentStep to 35 without redrawing,
            ' because SliderSetupActive is True.
            .Value = TimeStep \ ComponentData.TransientControl.Frequency
        End With

        SLD_TimeStep_Scroll(SLD_TimeStep, New System.EventArgs())

        SliderSetupActive = False
    End Sub
    ''' <summary>
    ''' Draws black lines along the left, right and bottom edges of the form; no top line is drawn.
    ''' </summary>
    Private Sub VisualForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'Add a black border to the visual report form
        e.Graphics.DrawLine(Pens.Black, New Point(0, 0), New Point(0, Me.Height))
        e.Graphics.DrawLine(Pens.Black, New Point(Me.Width - 1, 0), New Point(Me.Width - 1, Me.Height))
        e.Graphics.DrawLine(Pens.Black, New Point(0, Me.Height - 1), New Point(Me.Width, Me.Height - 1))
    End Sub

    ''' <summary>
    ''' Writes each label's on-screen position back to its model object. The sign of a numeric Tag
    ''' picks the object type: Tag "-3" updates PipeObj(3) and "7" updates JctObj(7). Zero goes to
    ''' JctObj(0), and labels with a non-numeric Tag are skipped.
    ''' </summary>
    Friend Sub UpdateLabelLocations()
        Dim VRLabel As AFTDiagramLabel
        For Each VRLabel In LBL_ObjText
            If IsNumeric(VRLabel.Tag) Then
                If CInt(VRLabel.Tag) < 0 Then
                    PipeObj(Math.Abs(CInt(VRLabel.Tag))).VRLabelX = VRLabel.Left
                    PipeObj(Math.Abs(CInt(VRLabel.Tag))).VRLabelY = VRLabel.Top
                Else
                    JctObj(Math.Abs(CInt(VRLabel.Tag))).VRLabelX = VRLabel.Left
                    JctObj(Math.Abs(CInt(VRLabel.Tag))).VRLabelY = VRLabel.Top
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a drop on the diagram, the selection is cleared and the title and legend positions are
    ''' stored.
    ''' </summary>
    Private Sub vw_DragDrop1(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DiagramVR.DragDrop
        DiagramVR.Selection.Clear()

        StoreTextLocations()
    End Sub

    Private Sub vw_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DiagramVR.DragOver
    End Sub

    ''' <summary>
    ''' Every junction in this list has its selected painting turned off on each mouse up; errors
    ''' raised in that loop are ignored.
    ''' </summary>
    Dim TempJunctions As New List(Of AFTView_Junction)
    ''' <summary>
    ''' Ends a mouse gesture on the diagram. A middle-button release restores the default tool,
    ''' ending the pan started on mouse down, and returns early. A left release first handles the
    ''' mode, then syncs a single selected annotation to its model, resets the mode, and stores the
    ''' label, title and legend positions.
    ''' </summary>
    Private Sub vw_MouseUp1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramVR.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            DiagramVR.Tool = DiagramVR.DefaultTool
            Exit Sub
        End If
        Try
            For Each GoJct As AFTView_Junction In TempJunctions
                GoJct.AFTPaintSelected = False
            Next
        Catch ex As Exception
            'Do nothing
        End Try
        SetCursor()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case mvarVisualReportMode
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate
                    Dim AnnotationEditor As New Annotation_Form
                    Dim AnnotationResult As DialogResult

                    With AnnotationEditor
                        .ParentFormType = 2
                        ' The annotation drawn during the drag is removed from the diagram
                        ' document before it is passed to the editor dialog; the z-order is reset
                        ' once the dialog closes.
                        DiagramVR.Document.Remove(GoCurrentAnnotation)
                        .ShowAnnotation(DiagramVR, GoCurrentAnnotation)
                        AnnotationResult = .ShowDialog
                    End With
                    AnnotationEditor.Dispose()
                    ComponentData.AnnotationMgr.SetZorders()
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeNone
                    Dim CollectionEnumerator As Northwoods.Go.GoCollectionEnumerator

                    CollectionEnumerator = DiagramVR.Selection.GetEnumerator

                Case GlobalDeclarations.visualReportModeEnum.visualreportModeGroupDrag

            End Select
            ' Selection is allowed again here after Annotate mode turned it off on mouse down.
            DiagramVR.AllowSelect = True
        End If

        ' With exactly one selected annotation, or one annotation line, its location, size, line
        ' points and alignment are copied onto the linked model annotation so the model matches
        ' what was dragged. Any other selection count clears the selection.
        If DiagramVR.Selection.Count = 1 Then
            If TypeOf DiagramVR.Selection.First Is AFTView_Annotation Then
                Dim GoLabel As AFTView_Annotation = DiagramVR.Selection.First
                AnnotationObject = ComponentData.AnnotationMgr.GetAnnotationIndex(GoLabel)
                If GoLabel.AFTAnnotation IsNot Nothing Then
                    GoLabel.AFTAnnotation.GoAnnotation.Location = GoLabel.Location
                    GoLabel.AFTAnnotation.GoAnnotation.Size = GoLabel.Size
                    GoLabel.AFTAnnotation.GoAnnotation.Line.Size = GoLabel.Line.Size
                    GoLabel.AFTAnnotation.GoAnnotation.Line.SetPoints(New PointF() {GoLabel.Line.GetPoint(0), GoLabel.Line.GetPoint(1)})
                    GoLabel.AFTAnnotation.GoAnnotation.Line.lockedalign = GoLabel.Line.lockedalign
                End If
            End If

            If TypeOf DiagramVR.Selection.First Is AFTDiagramAnnotationLine Then
                Dim AFTLineParent As AFTView_Annotation = CType(DiagramVR.Selection.First(), AFTDiagramAnnotationLine).parentAnnotation
                AnnotationObject = ComponentData.AnnotationMgr.GetAnnotationIndex(AFTLineParent)
                If AFTLineParent.AFTAnnotation IsNot Nothing Then
                    AFTLineParent.AFTAnnotation.GoAnnotation.Location = AFTLineParent.Location
                    AFTLineParent.AFTAnnotation.GoAnnotation.Size = AFTLineParent.Size
                    AFTLineParent.AFTAnnotation.GoAnnotation.Line.SetPoints(New PointF() {AFTLineParent.Line.GetPoint(0), AFTLineParent.Line.GetPoint(1)})
                    AFTLineParent.AFTAnnotation.GoAnnotation.Line.lockedalign = AFTLineParent.Line.lockedalign
                End If
            End If
        Else
            DiagramVR.Selection.Clear()
        End If
        PrimaryWindowTools.ChangeMenus(5)
        ' A left or right release puts every mode back to None except Pan, which stays until
        ' another mode is chosen.
        If VisualReportMode <> GlobalDeclarations.visualReportModeEnum.visualreportModePan Then VisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeNone
        DiagramVR.Invalidate()

        ' A junction or pipe picked on mouse down never stays selected after the release.
        If SelectedGoObject IsNot Nothing Then
            Select Case True
                Case TypeOf SelectedGoObject Is AFTView_Junction, TypeOf SelectedGoObject Is AFTView_Pipe
                    DiagramVR.Selection.Clear()

            End Select
        End If

        UpdateLabelLocations()

        StoreTextLocations()
    End Sub

    ''' <summary>
    ''' Only text, annotations, annotation lines and the legend may stay selected; any other object
    ''' is removed from the selection as soon as it gets it.
    ''' </summary>
    Private Sub vw_ObjectGotSelection(ByVal sender As Object, ByVal e As Northwoods.Go.GoSelectionEventArgs) Handles DiagramVR.ObjectGotSelection
        If TypeOf e.GoObject Is Northwoods.Go.GoText Or TypeOf e.GoObject Is AFTView_Annotation Or TypeOf e.GoObject Is AFTDiagramAnnotationLine Or TypeOf e.GoObject Is GoAFTLegend Then
        Else
            DiagramVR.Selection.Remove(e.GoObject)
        End If
        StoreTextLocations()
    End Sub

    ''' <summary>
    ''' Annotation being drawn. It is reset on every mouse down, created on a left mouse down in
    ''' Annotate mode, resized during the drag and handed to the editor on mouse up.
    ''' </summary>
    Dim GoCurrentAnnotation As AFTView_Annotation
    Private Sub DiagramVR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramVR.MouseDown
        ' StartPoint is recorded so MouseMove can tell which way a rubber-band drag runs.
        StartPoint = DiagramVR.LastInput.DocPoint

        GoCurrentAnnotation = Nothing
        SelectedGoObject = Nothing

        ' The middle button starts panning unless the mouse wheel is disabled; the mouse up
        ' handler restores the default tool.
        If e.Button = Windows.Forms.MouseButtons.Middle And DisableMouseWheel = False Then
            DiagramVR.Tool = New RENVEVIAPan(DiagramVR)
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case mvarVisualReportMode
                    Case GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate
                        ' In Annotate mode, selection is turned off and a 1 by 1 annotation is
                        ' placed at the click point and reordered relative to the links layer,
                        ' ready for MouseMove to size it.
                        DiagramVR.AllowSelect = False
                        GoCurrentAnnotation = New AFTView_Annotation
                        GoCurrentAnnotation.Position = DiagramVR.LastInput.DocPoint
                        GoCurrentAnnotation.Size = New SizeF(1, 1)
                        DiagramVR.Document.Add(GoCurrentAnnotation)
                        DiagramVR.Document.LinksLayer.MoveAfter(Nothing, GoCurrentAnnotation)

                    Case GlobalDeclarations.visualReportModeEnum.visualreportModeNone
                        Dim temp As Northwoods.Go.GoObject
                        Dim PickedObject As Northwoods.Go.GoObject = Nothing
                        ' In None mode, the object under the point is picked and the selection is
                        ' cleared before anything is reselected.
                        temp = DiagramVR.PickObject(True, True, DiagramVR.LastInput.DocPoint, False)

                        DiagramVR.Selection.Clear()

                        If temp Is Nothing Then
                        Else
                            ' A label or real pipe link stands for its parent object. A label is
                            ' also selected directly and given a move to its own location.
                            If TypeOf temp Is AFTDiagramLabel Or TypeOf temp Is AFTDiagramPipeRealLink Then
                                PickedObject = temp.Parent
                                If TypeOf temp Is AFTDiagramLabel Then
                                    Try
                                        DiagramVR.Selection.Add(temp)
                                        temp.DoMove(DiagramVR, temp.Location, temp.Location)

                                    Catch ex As Exception
                                        'Do Nothing
                                    End Try
                                End If

                            ElseIf TypeOf temp Is AFTDiagramImage Or TypeOf temp Is AFTView_Annotation Or TypeOf temp Is AFTView_Pipe Or TypeOf temp Is AFTDiagramAnnotationLine Then
                                PickedObject = temp
                            ElseIf TypeOf temp Is AFTView_Junction Then
                                ' A junction is represented by its image.
                                PickedObject = CType(temp, AFTView_Junction).Image
                            Else
                                temp.InvalidateViews()
                            End If
                            If PickedObject Is Nothing Then
                            Else
                                SelectedGoObject = PickedObject
                            End If
                        End If

                End Select
            End If

            ' Positions are stored for left and right clicks but not for the middle-button pan.
            StoreTextLocations()
        End If
    End Sub


    ''' <summary>
    ''' When False, a change of the zoom track value does not call DoZoom, so the track can be
    ''' updated without zooming again.
    ''' </summary>
    Friend Property tb_ZoomGlobalTrackEnable As Boolean = True

    Private StartPoint As PointF

    ''' <summary>
    ''' Zooms to the track value passed as a string, then sets the step to 10 above 20 and to 1 at
    ''' 20 or below.
    ''' </summary>
    Private Sub tb_ZoomGlobalTrack_ValueChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_ZoomGlobalTrack.EditValueChanged
        If tb_ZoomGlobalTrackEnable Then
            FORMMenus.DoZoom(tb_ZoomGlobalTrack.EditValue.ToString, DiagramVR)
        End If
        ' show steps change
        If tb_ZoomGlobalTrack.EditValue > 20 Then
            RepositoryItemZoomTrackBar1.SmallChange = 10
        ElseIf tb_ZoomGlobalTrack.EditValue <= 20 And tb_ZoomGlobalTrack.EditValue >= 10 Then
            RepositoryItemZoomTrackBar1.SmallChange = 1
        ElseIf tb_ZoomGlobalTrack.EditValue < 10 Then
            RepositoryItemZoomTrackBar1.SmallChange = 1
        End If

    End Sub

    Private Sub RepositoryItemZoomTrackBar1_ButtonPressed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemZoomTrackBar1.ButtonPressed
        ' Snaps the value down to a multiple of the current step; for example, 47 with step 10
        ' becomes 40.
        tb_ZoomGlobalTrack.EditValue = tb_ZoomGlobalTrack.EditValue - (tb_ZoomGlobalTrack.EditValue Mod RepositoryItemZoomTrackBar1.SmallChange)
    End Sub

    Private Sub tb_Zoom100_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Zoom100.ItemClick
        FORMMenus.DoZoom("100", DiagramVR)
    End Sub

    Private Sub tb_ZoomFit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_ZoomFit.ItemClick
        FORMMenus.DoZoom("Fit", DiagramVR)
    End Sub

    Private Sub DiagramVR_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagramVR.MouseHover
        SetCursor()
    End Sub

    ''' <summary>
    ''' Only sets the cursor, to a crosshair, in Annotate mode; in other modes the cursor is left as
    ''' it is.
    ''' </summary>
    Public Sub SetCursor()
        'Set a crosshair cursor if we are in Annotate mode.
        If mvarVisualReportMode = GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate Then
            DiagramVR.Cursor = System.Windows.Forms.Cursors.Cross
        End If
    End Sub

    ''' <summary>
    ''' Leaving the diagram also hides the magnifier if it exists and is visible.
    ''' </summary>
    Private Sub DiagramVR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagramVR.MouseLeave
        SetCursor()
        If GlobalDeclarations.FormMagnifierVR Is Nothing Then Exit Sub
        If GlobalDeclarations.FormMagnifierVR.Visible Then GlobalDeclarations.FormMagnifierVR.MagnifierHide()
    End Sub

    Private Sub DiagramVR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagramVR.MouseEnter
        SetCursor()
    End Sub

    Private Sub DiagramVR_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramVR.MouseMove
        ' Middle-button drags belong to the pan tool and are not handled here.
        If e.Button = Windows.Forms.MouseButtons.Middle Then Exit Sub

        SetCursor()

        Dim point As PointF = DiagramVR.LastInput.DocPoint
        ' CType rounds the document coordinates to the nearest integer, with halves going to the
        ' nearest even number.
        Dim x As Integer = CType(point.X, Integer)
        Dim y As Integer = CType(point.Y, Integer)

        'Show Rubberband effect when L Mouse is pressed and Moved
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A drag that moves right of its start selects only objects fully inside the
            ' rectangle, and a drag that moves left selects any object it touches; for example,
            ' start X 100 and current X 150 selects contained objects only.
            If StartPoint.X < point.X Then
                DiagramVR.SelectInRectangleStyle = Northwoods.Go.GoPickInRectangleStyle.SelectableOnlyContained
            Else
                DiagramVR.SelectInRectangleStyle = Northwoods.Go.GoPickInRectangleStyle.SelectableOnlyIntersects
            End If

            Select Case mvarVisualReportMode
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeAnnotate
                    ' The annotation spans from its top-left corner to the cursor, so dragging
                    ' left of or above the start gives a negative width or height. The status bar
                    ' shows the point, location, size and current time.
                    GoCurrentAnnotation.Size = New SizeF(x - GoCurrentAnnotation.Left, y - GoCurrentAnnotation.Top)
                    [FORMMDI].displayStatus([point].ToString & " " & GoCurrentAnnotation.Location.ToString & " " & GoCurrentAnnotation.Size.ToString & " " & Now)
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeNone
                Case GlobalDeclarations.visualReportModeEnum.visualreportModeGroupDrag
            End Select
        End If

        StoreTextLocations()

        If GlobalDeclarations.FormMagnifierVR Is Nothing Then Exit Sub
        ' While the magnifier is on, it follows the cursor; MagnifierShow is what puts it on
        ' screen.
        If GlobalDeclarations.FormMagnifierVR.MagnifierVisible Then
            GlobalDeclarations.FormMagnifierVR.MagnifierShow(DiagramVR, point, e.Location)
        End If

    End Sub


    ''' <summary>
    ''' Only an annotation parent is assigned to GoAnnotation; in every case the title and legend
    ''' positions are then stored.
    ''' </summary>
    Private Sub DiagramVR_ObjectDoubleClicked(ByVal sender As Object, ByVal e As Northwoods.Go.GoObjectEventArgs) Handles DiagramVR.ObjectDoubleClicked
        Dim GoAnnotation As AFTView_Annotation = Nothing
        Select Case True

            Case TypeOf e.GoObject.ParentNode Is AFTView_Junction, TypeOf e.GoObject.ParentNode Is AFTDiagramLabel

            Case TypeOf e.GoObject.ParentNode Is AFTDiagramImage, TypeOf e.GoObject.ParentNode Is AFTView_Pipe

            Case TypeOf e.GoObject.ParentNode Is AFTView_Annotation
                GoAnnotation = e.GoObject.ParentNode

        End Select

        StoreTextLocations()
    End Sub

    Private Sub BTN_TimeStep_ToBeginning_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_ToBeginning.Click
        With SLD_TimeStep
            ' Setting Value raises ValueChanged, which redraws the report for the new step;
            ' assigning the value it already has raises no event.
            .Value = .Minimum
        End With
    End Sub

    Private Sub BTN_TimeStep_BackOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_BackOne.Click
        With SLD_TimeStep
            ' One slider position equals Frequency time steps. The bound checks keep Value within
            ' Minimum and Maximum, which the track bar requires.
            If .Value > .Minimum Then .Value = .Value - 1
        End With
    End Sub

    Private Sub BTN_TimeStep_ForwardOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_ForwardOne.Click
        With SLD_TimeStep
            If .Value < .Maximum Then .Value = .Value + 1
        End With
    End Sub

    Private Sub BTN_TimeStep_ToEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_ToEnd.Click
        With SLD_TimeStep
            .Value = .Maximum
        End With
    End Sub

    ''' <summary>
    ''' Copies the current title and legend positions into VisualOutput; called after nearly every
    ''' mouse and drag event so the stored layout follows the screen.
    ''' </summary>
    Private Sub StoreTextLocations()
        With VisualOutput
            .VRTitleX = LBL_Title.Left
            .VRTitleY = LBL_Title.Top
            .VRLegendX = PIC_Legend.Left
            .VRLegendY = PIC_Legend.Top

        End With

    End Sub
    ''' <summary>
    ''' Zooms around the cursor, only when no button is held. One wheel notch with a delta of 120
    ''' multiplies the scale by 1.05, and -120 multiplies it by 0.95. The scale is kept between 1e-8
    ''' and 2, and the view is then shifted so the document point under the cursor stays under it.
    ''' </summary>
    Private Sub DiagramVR_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramVR.MouseWheel
        If DisableMouseWheel Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.None Then
            Dim v As Northwoods.Go.GoInputEventArgs = DiagramVR.LastInput
            Dim p As PointF = DiagramVR.DocPosition
            Dim ds As Single = DiagramVR.DocScale
            ds *= 1 + (v.Delta / 2400)
            If ds > 2 Then ds = 2
            If ds < 0.00000001 Then ds = 0.00000001
            DiagramVR.DocScale = ds
            ' compute the point as maintained by the mouse
            Dim p1 As PointF = DiagramVR.ConvertViewToDoc(v.ViewPoint)
            DiagramVR.DocPosition = New PointF(p.X + v.DocPoint.X - p1.X, p.Y + v.DocPoint.Y - p1.Y)
        End If

    End Sub

    Private Sub VisualForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Key presses reach only the DevExpress text editor box when it has focus; every other key
        ' press is marked handled and swallowed.
        If TypeOf ActiveControl Is DevExpress.XtraEditors.TextBoxMaskBox Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Friend Sub EnablePipeAnimation()

    End Sub

    Friend Sub DisablePipeAnimation()
    End Sub

    ''' <summary>
    ''' Gives the scale FactorY and offset OffsetY for converting a transient pipe output parameter
    ''' into ConverToUnits. OffsetY is always reset to 0 first. FactorY is set only by a matching
    ''' case, so for any other parameter it keeps the value the caller passed in.
    ''' </summary>
    Friend Sub SetUnitConversionFactors(ByVal OutputParameter As GlobalDeclarations.transFilePipeEnum, ByVal ConverToUnits As String, ByRef FactorY As Single, ByRef OffsetY As Single)
        OffsetY = 0
        Select Case OutputParameter

            Case GlobalDeclarations.transFilePipeEnum.transFilePipePressureStag, GlobalDeclarations.transFilePipeEnum.transFilePipePressureStatic
                'We need to convert from absolute pressure to gauge pressure
                'Output Parameter pressure is always in absolute. Therefore if the units are absolute we can just use the pressure conversion.
                'If the units are gauge then we need to find out the atmospheric equivalent. ABS_OFFSET allows us to determine what the absolute value is. Because both are at the atmospheric level
                'we will need to subtract that difference since the pressure in water should be 0 at that point.
                If IsPressAbsolute(ConverToUnits) Then
                    ' For absolute units a single factor from psia is enough, and OffsetY stays 0.
                    FactorY = ConvertPressure(1, "psia", ConverToUnits, -1)
                Else
                    Dim ABS_OFFSET As Single
                    Dim absUnits As String
                    ' For gauge units, CnvToAbsPress supplies the matching absolute unit and an
                    ' offset; the factor converts psia to that absolute unit, and OffsetY is 1
                    ' minus that offset.
                    CnvToAbsPress(1, ConverToUnits, ABS_OFFSET, absUnits)
                    FactorY = ConvertPressure(1, "psia", absUnits, -1)
                    OffsetY = (1 - ABS_OFFSET)
                End If

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeEGL, GlobalDeclarations.transFilePipeEnum.transFilePipeHGL, GlobalDeclarations.transFilePipeEnum.transFilePipeElevation, GlobalDeclarations.transFilePipeEnum.transFilePipeLiquidHeight, GlobalDeclarations.transFilePipeEnum.transFilePipeLiquidElevation
                FactorY = Convert_From_Feet(ConverToUnits)

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeMassFlow, GlobalDeclarations.transFilePipeEnum.transFilePipeMassFlowUp, GlobalDeclarations.transFilePipeEnum.transFilePipeMassFlowDown
                FactorY = Convert_from_lbm_s(ConverToUnits, -1, -1, -1)
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeMassFlowIntegrated, GlobalDeclarations.transFilePipeEnum.transFilePipeMassFlowUpIntegrated, GlobalDeclarations.transFilePipeEnum.transFilePipeMassFlowDownIntegrated
                FactorY = Convert_From_lbm(ConverToUnits)

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeVolFlow, GlobalDeclarations.transFilePipeEnum.transFilePipeVolFlowUp, GlobalDeclarations.transFilePipeEnum.transFilePipeVolFlowDown
                FactorY = Convert_From_CFS(ConverToUnits)
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeVolFlowIntegrated, GlobalDeclarations.transFilePipeEnum.transFilePipeVolFlowUpIntegrated, GlobalDeclarations.transFilePipeEnum.transFilePipeVolFlowDownIntegrated
                FactorY = Convert_From_Feet_Cubed(ConverToUnits)

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeVelocity, GlobalDeclarations.transFilePipeEnum.transFilePipeVelocityUp, GlobalDeclarations.transFilePipeEnum.transFilePipeVelocityDown
                FactorY = Convert_From_FPS(ConverToUnits)
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeVaporVolume
                FactorY = Convert_From_Feet_Cubed(ConverToUnits)

            Case GlobalDeclarations.transFilePipeEnum.transFilePctLiquidFull
                FactorY = Convert_From_decimal(ConverToUnits)
            Case GlobalDeclarations.transFilePipeEnum.transFileLiquidStation
                ' Station, VmVsm and friction factor values are passed through unscaled with a
                ' factor of 1.
                FactorY = 1

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeVmVsm
                FactorY = 1
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeIm
                FactorY = Convert_From_FtPerFt(ConverToUnits)
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeFFactor
                FactorY = 1

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeTemperature, GlobalDeclarations.transFilePipeEnum.transFilePipeTemperatureStag, GlobalDeclarations.transFilePipeEnum.transFilePipeTemperatureSaturation _
                                        , GlobalDeclarations.transFilePipeEnum.transFilePipeTemperatureInnerSurface, GlobalDeclarations.transFilePipeEnum.transFilePipeTemperatureOuterSurface

                ' Temperatures need both a scale and an offset, so both outputs come from
                ' GetTemperatureConversionConstants.
                GetTemperatureConversionConstants(ConverToUnits, FactorY, OffsetY)

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeTemperatureSuperheat
                ' Superheat takes only a factor, leaving OffsetY at 0, unlike the temperature
                ' parameters above.
                FactorY = Convert_From_DeltaRankine(ConverToUnits)
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeDynamicViscosity
                FactorY = Convert_From_lbm_p_sec_ft(ConverToUnits)

            Case GlobalDeclarations.transFilePipeEnum.transFilePipeFillDrainGasPercentage, GlobalDeclarations.transFilePipeEnum.transFilePipeFillDrainLiquidPercentage
                FactorY = Convert_From_decimal(ConverToUnits)
            Case GlobalDeclarations.transFilePipeEnum.transFilePipeFillDrainGasVolume, GlobalDeclarations.transFilePipeEnum.transFilePipeFillDrainLiquidVolume
                FactorY = Convert_From_Feet_Cubed(ConverToUnits)


        End Select

    End Sub

    Private Sub AftLabelPoweredBy1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AftLabelPoweredBy1.ItemClick
        ' Opens a fixed web address in the system's default handler.
        System.Diagnostics.Process.Start("https://www.vendor.example/products/fathom")
    End Sub


    Private Sub BTN_AlertText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_AlertText.ItemClick
        ' The alert text button runs the main frame's alert handler.
        FORMMDI.BTN_AlertText_Click(sender, e)
    End Sub

    Friend Sub MagnifierShowOrHide()
        ' Hiding clears the flag, hides the form and swaps in the plain button image. Showing only
        ' sets the flag and TopMost; the magnifier appears on the next mouse move. FormMagnifierVR
        ' must exist before this is called.
        If GlobalDeclarations.FormMagnifierVR.MagnifierVisible Then
            GlobalDeclarations.FormMagnifierVR.MagnifierVisible = False
            GlobalDeclarations.FormMagnifierVR.Hide()
            FORMMDI.tsbMagnifierVR.ImageOptions.Image = My.Resources.AFT16_Fisheye
        Else
            GlobalDeclarations.FormMagnifierVR.MagnifierVisible = True
            GlobalDeclarations.FormMagnifierVR.TopMost = True
            FORMMDI.tsbMagnifierVR.ImageOptions.Image = My.Resources.AFT16_FisheyeChecked
        End If
    End Sub

    Friend Sub MagnifierZoom(ByVal ZoomLevel As AFTView_Magnifier_Form.MagnifierZoomEnum)

        ' All three zoom buttons are unchecked first; a value outside the three cases leaves them
        ' all unchecked and the zoom unchanged.
        FORMMDI.tb_Workspace_Magnifier_ZoomSize100.Checked = False
        FORMMDI.tb_Workspace_Magnifier_ZoomSize200.Checked = False
        FORMMDI.tb_Workspace_Magnifier_ZoomSize50.Checked = False
        Select Case ZoomLevel
            Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100
                GlobalDeclarations.FormMagnifierVR.MagnifierZoom = AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100
                FORMMDI.tb_Workspace_Magnifier_ZoomSize100.Checked = True
            Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200
                GlobalDeclarations.FormMagnifierVR.MagnifierZoom = AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200
                FORMMDI.tb_Workspace_Magnifier_ZoomSize200.Checked = True
            Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50
                GlobalDeclarations.FormMagnifierVR.MagnifierZoom = AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50
                FORMMDI.tb_Workspace_Magnifier_ZoomSize50.Checked = True
        End Select

    End Sub

    Private Sub LinkLBL_ViewBaseLayer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLBL_ViewBaseLayer.LinkClicked
        ' Brings the layer dock panel and layers tab forward, then opens layer options with
        ' argument 1; the VR layers link below does the same with 2.
        FORMMDI.DockLayer.DockManager1.ActivePanel = FORMMDI.DockLayer.DockPanel1
        FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbLayers

        FORMMDI.WorkspaceLayers.ShowLayerOptionsFromVR(1)

    End Sub

    Private Sub LinkLBL_VRLayers_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLBL_VRLayers.LinkClicked
        FORMMDI.DockLayer.DockManager1.ActivePanel = FORMMDI.DockLayer.DockPanel1
        FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbLayers

        FORMMDI.WorkspaceLayers.ShowLayerOptionsFromVR(2)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the help topic for layers and the visual report.
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_VisualReport).OpenHelpFile()
    End Sub

    Private Sub LinkLBL_HideVisualReport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLBL_HideVisualReport.LinkClicked
        ' The preference is saved to the INI file before the window is hidden and the Workspace is
        ' made the active form.
        ComponentData.GeneralPref.ShowVisualReportWindow = False

        FileIO_Mod.Write_INI_GeneralPref()

        FORMMDI.ShowHideVisualReportWindow()

        FORMMDI.SetActiveForm(GlobalDeclarations.FORMWorkspace)
    End Sub

    Friend Sub MagnifierSize(ByVal SizeLevel As AFTView_Magnifier_Form.MagnifierSizeEnum)

        ' As with the zoom buttons, all size buttons are cleared first and only a recognized size
        ' is applied and checked.
        FORMMDI.tb_Workspace_Magnifier_EyeSizeLarge.Checked = False
        FORMMDI.tb_Workspace_Magnifier_EyeSizeMedium.Checked = False
        FORMMDI.tb_Workspace_Magnifier_EyeSizeSmall.Checked = False
        Select Case SizeLevel
            Case AFTView_Magnifier_Form.MagnifierSizeEnum.Large
                GlobalDeclarations.FormMagnifierVR.MagnifierSize = AFTView_Magnifier_Form.MagnifierSizeEnum.Large
                FORMMDI.tb_Workspace_Magnifier_EyeSizeLarge.Checked = True
            Case AFTView_Magnifier_Form.MagnifierSizeEnum.Medium
                GlobalDeclarations.FormMagnifierVR.MagnifierSize = AFTView_Magnifier_Form.MagnifierSizeEnum.Medium
                FORMMDI.tb_Workspace_Magnifier_EyeSizeMedium.Checked = True
            Case AFTView_Magnifier_Form.MagnifierSizeEnum.Small
                GlobalDeclarations.FormMagnifierVR.MagnifierSize = AFTView_Magnifier_Form.MagnifierSizeEnum.Small
                FORMMDI.tb_Workspace_Magnifier_EyeSizeSmall.Checked = True
        End Select
    End Sub
End Class
