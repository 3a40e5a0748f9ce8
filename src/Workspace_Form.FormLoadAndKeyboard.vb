' Handles the workspace form's startup, background picture, keyboard input, pipe hit-testing,
' toolbox setup and magnifier toggling. Form_Load builds cursors, swaps in custom GoDiagram mouse
' tools and calls initializeToolbox once, guarded by ToolboxInitialized. Form_KeyDown checks Ctrl
' zoom and scroll shortcuts first, so they still work in prepaste and renumber modes, then handles
' Escape and Return. Form_KeyUp sets ShowLockState back to None and usually returns WorkspaceMode
' to none. Option Compare Text makes the string tests here case-insensitive, including the
' clipboard prefix test in Form_Load.
Option Compare Text

Imports DevExpress.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports Northwoods.Go

Partial Friend Class Workspace_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The getter returns the stored path. Setting "" unloads the picture. Any other value loads
    ''' it, sizes it, places it in the diagram and changes the shared menu item to its Unload
    ''' caption. If loading fails, a message is shown and BackgroundPictureExists becomes False, but
    ''' the stored path keeps the new value. Only the outer catch clears the path.
    ''' </summary>
    Friend Property BackgroundPicturePath() As String
        Get
            BackgroundPicturePath = mvarbackgroundPicturePath
        End Get
        Set(ByVal Value As String)
            Dim LastImagePath As String
            Try
                ' VB string equality treats Nothing as equal to "", so assigning Nothing also
                ' unloads the picture.
                If Value = "" Then
                    BackgroundPictureExists = False
                    mvarbackgroundPicturePath = ""
                    FORMMenus.tb_File_LoadBackgroundPicture.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Load Background Picture") & "..."
                    FORMMenus.tb_File_LoadBackgroundPicture.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Load Background Picture") & "..."
                    BackgroundPicture.ImagePath = ""
                    DiagramWS.Document.Remove(BackgroundPicture)
                Else
                    LastImagePath = mvarbackgroundPicturePath
                    mvarbackgroundPicturePath = Value
                    Try
                        Dim ActualFilePath As String = Value
                        ' When the given path is missing, the file name is tried in the project
                        ' folder. For example, "C:\old\site.png" with ProjectPathName "D:\proj"
                        ' becomes "D:\proj\site.png".
                        If Not IO.File.Exists(ActualFilePath) Then
                            ActualFilePath = ProjectPathName & "\" & IO.Path.GetFileName(ActualFilePath)
                        End If
                        ' A bitmap is only created when none is cached. An image already held by
                        ' BackgroundPicture is reused, and only ImagePath is updated.
                        If BackgroundPicture.Img Is Nothing Then BackgroundPicture.Img = New Bitmap(ActualFilePath)
                        BackgroundPicture.ImagePath = ActualFilePath

                        ' A memory problem flagged by the picture object is turned into an
                        ' exception, so it reaches the out-of-memory message below.
                        If BackgroundPicture.encounteredMemoryIssue Then Throw New OutOfMemoryException

                        BackgroundPicture.Location = (New Point(0, 0))
                        ' Size is the pixel size times the scaling preference. For example, an
                        ' 800x600 image at scaling 0.5 covers 400x300 document units from the
                        ' origin.
                        BackgroundPicture.Width = BackgroundPicture.Img.Width * WorkspacePref.BackgroundPictureScaling
                        BackgroundPicture.Height = BackgroundPicture.Img.Height * WorkspacePref.BackgroundPictureScaling
                        ' The bottom layer is drawn first, which keeps the picture beneath objects
                        ' drawn in later layers.
                        DiagramWS.Document.Layers.Bottom.Add(BackgroundPicture)
                        DiagramWS.Document.DefaultLayer.MoveBefore(Nothing, BackgroundPicture)
                        BackgroundPictureExists = True

                        ' One menu item acts as both Load and Unload. Its caption shows which
                        ' action it will perform, and BackgroundPictureExists records the state.
                        FORMMenus.tb_File_LoadBackgroundPicture.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Un&load Background Picture")
                        FORMMenus.tb_File_LoadBackgroundPicture.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Un&load Background Picture")

                    Catch ex As IO.FileNotFoundException
                        Dim theMessage As New System.Text.StringBuilder
                        theMessage.AppendLine("There was a problem loading the background image.")
                        theMessage.Append("File Not Found: ").AppendLine(ex.Message)
                        ShowMessage(theMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        BackgroundPictureExists = False
                    Catch outOfMem As OutOfMemoryException
                        Dim theMessage As New System.Text.StringBuilder
                        theMessage.AppendLine("There was a problem loading the background image.")
                        theMessage.Append("Workspace out of memory. Try restarting " & AFTAppName & " to free up memory.")
                        ShowMessage(theMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        BackgroundPictureExists = False
                    Catch ex As Exception
                        Dim theMessage As New System.Text.StringBuilder
                        theMessage.AppendLine("There was a problem loading the background image.")
                        theMessage.AppendLine("It may be too large or the wrong file type.")
                        theMessage.AppendLine()
                        theMessage.AppendLine("Try making your background image smaller and then rescale the image under ""Tools-->Options"".")
                        ShowMessage(theMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        BackgroundPictureExists = False
                    End Try
                End If

                ' Each link of the menu item gets the item's caption, so every place the command
                ' appears shows the same Load or Unload text.
                For Each navBC As BarButtonItemLink In CType(FORMMenus.tb_File_LoadBackgroundPicture, BarItem).Links
                    navBC.Caption = FORMMenus.tb_File_LoadBackgroundPicture.Caption
                Next
            Catch ex As Exception
                BackgroundPictureExists = False
                mvarbackgroundPicturePath = ""
            End Try
        End Set
    End Property
    ''' <summary>
    ''' BuildKeyboardString fills TheText and NumRows by reference. The dialog is placed 4 pixels
    ''' inside the diagram's top-left corner, converted to screen coordinates. It is shown modally
    ''' and disposed after it closes.
    ''' </summary>
    Friend Sub ShowHints()

        Dim TheText() As String
        Dim NumRows As Integer

        Dim ToolFrm As New General_Info_Form

        With ToolFrm
            .Text = "Keyboard Shortcuts"

            .LBL_Header.Text = ("Quick Reference of Workspace and Properties Window Keyboard Shortcuts:")
            'Build keyboard shortcut text
            BuildKeyboardString(TheText, NumRows)

            .HelpTopic = HelpSource.HelpEnum.Keyboard_Shortcuts_for_Workspace

            'Determine screen position of form
            Dim formLoc As Point = PointToScreen(DiagramWS.Location)
            .ShowDataWithArray(formLoc.X + 4, formLoc.Y + 4, TheText, NumRows, True, True)
        End With

        ToolFrm.ShowDialog()
        ToolFrm.Dispose()

    End Sub
    Friend Sub BTN_CloseWizard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        FORMMDI.MNU_EditRenumberWizard()
    End Sub
    ''' <summary>
    ''' Hit-tests a point against visible pipes. PipeIndex returns 0 when nothing is hit, otherwise
    ''' the pipe index, and Action goes up by one only on a hit. Pipes are scanned from MaxPipeIndex
    ''' down to 1, so where pipes overlap the higher index wins.
    ''' </summary>
    Friend Sub FindPipeNumber(ByRef PipeIndex As Integer, ByRef X As Single, ByRef Y As Single, Optional ByRef Action As Integer = 0)

        If EXE_Mode Then
            'On Error Resume Next
        End If
        PipeIndex = 0
        ' The tolerance of 8 user units is passed to IsMouseClickOnLine for each segment test.
        Dim TestDist As Single = 8 ' maximum distance X user unit distance between mouse click and line for mouse click to be valid
        Dim J As Integer
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim K As Integer


        For K = MaxPipeIndex To 1 Step -1
            With PipeObj(K)
                If .ShowOnWorkspace = True Then
                    ' Segment J joins vertex J-1 to vertex J, so the vertex arrays run from 0 to
                    ' NumVerticies. For example, NumVerticies = 2 tests segments (0,1) and (1,2).
                    For J = 1 To .NumVerticies
                        X1 = .Xwksp(J - 1)
                        Y1 = .Ywksp(J - 1)
                        X2 = .Xwksp(J)
                        Y2 = .Ywksp(J)

                        If IsMouseClickOnLine(X, Y, X1, Y1, X2, Y2, TestDist) Then
                            PipeIndex = K
                            Action = Action + 1 ' indicate in action that there is a mouse click on this pipe at this location
                            ' The first segment hit ends the whole search, so lower-indexed pipes
                            ' are never tested.
                            Exit Sub
                        End If
                    Next
                End If
            End With
        Next K

    End Sub
    ''' <summary>
    ''' Resets the per-form view, print and editing state to starting values. It sets zoom to 1 and
    ''' clears the undo text. Pipe and junction indices become 0, the same "none" value
    ''' FindPipeNumber returns.
    ''' </summary>
    Friend Sub Form_Initialize_Renamed()

        'Set the zoom
        Zoom = 1#

        'OK to update last view when form is on top
        ReadyToUpdate = True

        'Undo is not supported
        UndoString = ""

        'Undo is not supported
        UndoFlag = editEnum.EditNone

        'Reset the junction and pipe touched in the undo stack
        WorkspacePipeIndex = 0
        ' Zero means no junction, matching the pipe index above.
        WorkspaceJctIndex = 0

        'Zero Margin Settings
        MarginLeft = -1
        MarginRight = -1
        MarginTop = -1
        MarginBottom = -1
        FitToPage = 0

        'Printer one line
        AllBW = 0
        PrintBWIcons = 0
        PrintBackgroundPicture = 0
        PrintGrid = 0


        MaxNumHandles = 11
        ' The last view is cleared before SaveLastViewFlag is set, so the next view save starts
        ' from empty.
        ClearLastView()
        SaveLastViewFlag = True

        BackgroundPictureExists = False
        MouseDownOccurred = False


        'Initialize the toolbox captions
        mvarToolboxState = WorkspaceToolboxStateEnum.ToolboxNoExpandoOrFloat
        ' The toolbox starts neither expanded nor floating, and no resize is in progress.
        ResizingToolbox = False


    End Sub

    ''' <summary>
    ''' Order matters here. A visible solution progress window swallows every key. The Ctrl
    ''' shortcuts are checked before the prepaste and renumber checks, so zooming and scrolling work
    ''' in those modes. Only after those checks do L, Escape and Return get handled.
    ''' </summary>
    Friend Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim k As Integer

        If FORMSolutionProgress Is Nothing Then
            'Do nothing
        ElseIf FORMSolutionProgress.Visible Then
            'Halt processing
            eventArgs.Handled = True
            Exit Sub
        End If
        'Determine if form is active
        Try
            ' Any other key press first makes this the active MDI content. Failures while doing so
            ' are ignored.
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                'Nothing to do 
            Else
                FORMMDI.ActiveContentChanged(Me)
            End If
        Catch ex As Exception

        End Try

        Dim lcntrlDown As Boolean = (eventArgs.Control)
        Dim lShiftDown As Boolean = (eventArgs.Shift)

        'Zoom in/out based on keyboard preference
        If lcntrlDown AndAlso eventArgs.KeyCode = Keys.Add Then
            ' +1 and -1 step the zoom in and out. The strings "Fit" and "100" select fit-to-window
            ' and actual size.
            FORMMenus.DoZoom(+1, DiagramWS)
            Exit Sub
        ElseIf lcntrlDown AndAlso eventArgs.KeyCode = Keys.Subtract Then
            FORMMenus.DoZoom(-1, DiagramWS)
            Exit Sub
        ElseIf lcntrlDown And eventArgs.KeyCode = Keys.Home Then
            FORMMenus.DoZoom("Fit", DiagramWS)
            Exit Sub
        ElseIf lcntrlDown AndAlso (eventArgs.KeyCode = Keys.NumPad0 Or eventArgs.KeyCode = Keys.D0) Then
            FORMMenus.DoZoom("100", DiagramWS)
            Exit Sub
        ElseIf lcntrlDown AndAlso eventArgs.KeyCode = Keys.Left Then
            'Possible problem:  In the selecting tool, if you hold down control (and awaiting a mouse button down), then
            'in the ToolMouseEvent event, DiagramWS.ScrollRectangle(Rect) changes the scroll position and triggers
            'an overview window update, which eventually calls DiagramWS.Scroll()...which doesn't have an argument
            'for control key, so the eventually Item.MouseDown() func isn't called.  This will prob also rear it's
            'head with other stuff, but at least won't be the fault of the keyboard.

            DiagramWS.ScrollLine(-1, 0)
            Exit Sub
        ElseIf lcntrlDown AndAlso eventArgs.KeyCode = Keys.Right Then
            ' Scrolling right or down is followed by AFTCheckBounds. Scrolling left or up is not.
            DiagramWS.ScrollLine(+1, 0)
            DiagramWS.AFTCheckBounds()
            Exit Sub
        ElseIf lcntrlDown AndAlso eventArgs.KeyCode = Keys.Up Then
            DiagramWS.ScrollLine(0, -1)
            Exit Sub
        ElseIf lcntrlDown AndAlso eventArgs.KeyCode = Keys.Down Then
            DiagramWS.ScrollLine(0, +1)
            DiagramWS.AFTCheckBounds()
            Exit Sub
        ElseIf WorkspaceMode = workspaceModeEnum.workspaceModePrepaste Then
            'Exit, ignore any other key presses
            Exit Sub
        ElseIf DiagramRenumber.Visible Then 'Ignore other key strokes if in renumber wizard
            Exit Sub
        End If

        'Redraw workspace (may not have regenerated second background image)
        DiagramWS.Invalidate()

        ' L shows lock markers only while held, because Form_KeyUp sets ShowLockState back to None
        ' on any key release.
        If eventArgs.KeyCode = Keys.L Then
            ShowLockState = ShowLockStateEnum.All
        End If

        ' Escape discards any annotation or pipe still being drawn and aborts the open diagram
        ' transaction. It then always sets the mode to none, whatever the current mode was.
        If eventArgs.KeyCode = Keys.Escape Then
            'Delete any objects being created
            If WorkspaceMode = workspaceModeEnum.workspaceModeAnnotate Or WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Or WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe Or WorkspaceMode = workspaceModeEnum.workspaceModeGraphAnnotate Then
                If WorkspaceMode = workspaceModeEnum.workspaceModeAnnotate Or WorkspaceMode = workspaceModeEnum.workspaceModeGraphAnnotate Then
                    If Not GoCurrentAnnotation Is Nothing Then
                        DiagramWS.Document.Remove(GoCurrentAnnotation)
                        GoCurrentAnnotation = Nothing
                    End If
                Else
                    If Not GoCurrentPipe Is Nothing Then
                        ' A pipe is only discarded while the left button is still down, that is,
                        ' during a drag. Its number tag is turned into the pipe index for
                        ' SwitchAndDelPipe.
                        If MouseButtons = MouseButtons.Left Then
                            DiagramWS.Document.Remove(GoCurrentPipe)
                            Call SwitchAndDelPipe(PipeIndexFromTag(GoCurrentPipe.AFTPipe.Number), 0, True)
                            GoCurrentPipe = Nothing
                        End If
                    End If
                End If
                DiagramWS.AbortTransaction()
            End If

            'Stop linking pipes or     annotations
            setWorkspaceMode(workspaceModeEnum.workspaceModeNone)

        End If


        If eventArgs.KeyCode = Keys.Return Then
            ' With exactly one selected object, Enter builds double-click event arguments and
            ' reuses vw_ObjectDoubleClicked to open its editor. With zero or several selected,
            ' nothing happens.
            If DiagramWS.Selection.Count = 1 Then
                Dim aryObjects() As GoObject = DiagramWS.Selection.CopyArray
                Dim args As GoObjectEventArgs = New GoObjectEventArgs(aryObjects(0), New GoInputEventArgs())
                vw_ObjectDoubleClicked(Nothing, args)
            End If
        End If

        If eventArgs.KeyCode = Keys.Escape Then
            ' Escape also hides the magnifier when it is showing. The Nothing check guards
            ' MagnifierShowOrHide, which reads FormMagnifier directly.
            If FormMagnifier Is Nothing Then
            ElseIf FormMagnifier.MagnifierVisible Then
                MagnifierShowOrHide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Character code 13 is Enter. Outside the renumber wizard, it opens the editor only when the
    ''' selection is exactly one junction, one pipe or one annotation. Mixed or larger selections do
    ''' nothing.
    ''' </summary>
    Friend Sub FormWorkspace(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyCode As Integer
        KeyCode = Convert.ToInt32(eventArgs.KeyChar)

        If EXE_Mode Then
            'On Error Resume Next
        End If

        If KeyCode = 13 And WorkspaceMode <> workspaceModeEnum.workspaceModeRenumberWizard Then
            If SelectedObjs.NumSelectedPipes = 0 And SelectedObjs.NumSelectedJcts = 1 And SelectedObjs.NumSelectedAnnotations = 0 Then
                ' The junction index is stored before the double-click handler runs, so the
                ' properties dialog knows which junction it is editing.
                WorkspaceJctIndex = SelectedObjs.GetSelectedJct(1) 'Junctoin index of junction properties dialog
                IMG_Junction_DoubleClick(JctObj(SelectedObjs.GetSelectedJct(1)).GoJunction)
            ElseIf SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
                Dim PipeIndex As Integer = SelectedObjs.GetSelectedPipe(1)
                LIN_Pipe_DblClick(0, 0, PipeIndex)
                ' After the pipe dialog, UndoFlag is reset to no edit.
                UndoFlag = editEnum.EditNone
            ElseIf SelectedObjs.NumSelectedPipes = 0 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 1 Then
                Call EditAnnotation(1, SelectedObjs.GetSelectedAnnotation(1))
            End If
        End If


        ' The key character is written back unchanged. Only a code of 0 marks the key as handled.
        eventArgs.KeyChar = Convert.ToChar(KeyCode)
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Releasing a key clears the lock display and redraws. Then, unless a first drag is underway,
    ''' the workspace is in prepaste mode or the key is ProcessKey, the mode goes back to none.
    ''' Releasing any other key therefore ends pipe drawing and annotation modes.
    ''' </summary>
    Friend Sub Form_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If FirstDrag Then
            'Do nothing
            Exit Sub
        End If

        ShowLockState = ShowLockStateEnum.None

        ' Redraw workspace (won't regenerate second background image)
        DiagramWS.Invalidate()

        'Ignore any keys pressed during prepaste (done above)
        If WorkspaceMode = workspaceModeEnum.workspaceModePrepaste Then Exit Sub

        'Processkey generated after alt key (or possibly others)
        If eventArgs.KeyCode = Keys.ProcessKey Then
            Exit Sub
        End If

        setWorkspaceMode(workspaceModeEnum.workspaceModeNone)

    End Sub

    ''' <summary>
    ''' Fills IMG_Toolbox(1 to 29) from the designer images. The index is the junction type number,
    ''' used both for the validity check and the tooltip text. Valid types get a translated tooltip
    ''' and the shared drag, mouse and paint handlers. Other types are hidden.
    ''' </summary>
    Public Sub initializeToolbox()

        'Assign Toolbox Images to Array Objects
        'Added one by one to identify Id number assigned to each object
        'when the assignment is done at once (through copy/paste), the assignment is random
        IMG_Toolbox(1) = IMGToolbox01
        IMG_Toolbox(2) = IMGToolbox02
        IMG_Toolbox(3) = IMGToolbox03
        IMG_Toolbox(4) = IMGToolbox04
        IMG_Toolbox(5) = IMGToolbox05
        IMG_Toolbox(6) = IMGToolbox06
        IMG_Toolbox(7) = IMGToolbox07
        IMG_Toolbox(8) = IMGToolbox08
        IMG_Toolbox(9) = IMGToolbox09
        IMG_Toolbox(10) = IMGToolbox10
        IMG_Toolbox(11) = IMGToolbox11
        IMG_Toolbox(12) = IMGToolbox12
        IMG_Toolbox(13) = IMGToolbox13
        IMG_Toolbox(14) = IMGToolbox14
        IMG_Toolbox(15) = IMGToolbox15
        IMG_Toolbox(16) = IMGToolbox16
        IMG_Toolbox(17) = IMGToolbox17
        IMG_Toolbox(18) = IMGToolbox18
        IMG_Toolbox(19) = IMGToolbox19
        IMG_Toolbox(20) = IMGToolbox20
        IMG_Toolbox(21) = IMGToolbox21
        IMG_Toolbox(22) = IMGToolbox22
        IMG_Toolbox(23) = IMGToolbox23
        IMG_Toolbox(24) = IMGToolbox24
        IMG_Toolbox(25) = IMGToolbox25
        IMG_Toolbox(26) = IMGToolbox26
        IMG_Toolbox(27) = IMGToolbox27
        IMG_Toolbox(28) = IMGToolbox28
        IMG_Toolbox(29) = IMGToolbox29

        ' Form_Load calls this only while ToolboxInitialized is False, so the AddHandler calls are
        ' not repeated. Repeating them would attach each handler again.
        For X As Integer = 1 To 29
            If IsJctTypeValidForApp(X) Then
                IMG_Toolbox(X).ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(X))
                AddHandler IMG_Toolbox(X).DragOver, AddressOf Me.IMG_Toolbox_DragOver
                AddHandler IMG_Toolbox(X).GiveFeedback, AddressOf Me.IMG_Toolbox_GiveFeedback
                AddHandler IMG_Toolbox(X).MouseDown, AddressOf Me.IMG_Toolbox_MouseDown
                AddHandler IMG_Toolbox(X).MouseEnter, AddressOf Me.IMG_Toolbox_MouseMove
                AddHandler IMG_Toolbox(X).MouseUp, AddressOf Me.IMG_Toolbox_MouseUp
                AddHandler IMG_Toolbox(X).MouseLeave, AddressOf Me.ToolboxPipe_MouseLeave
                AddHandler IMG_Toolbox(X).Paint, AddressOf Me.IMG_Toolbox_Paint
            Else 'don't show images we aren't using anymore
                IMG_Toolbox(X).Visible = False
            End If
        Next

        ' The pipe toolbox image shares the junction images' paint handler.
        AddHandler ToolboxPipe.Paint, AddressOf IMG_Toolbox_Paint

        ToolboxInitialized = True

        FathomDefaultsToolStripMenuItem.Text = "Load " & AFTAppName & " Defaults"

    End Sub

    ''' <summary>
    ''' Set in Form_Load from a resource, with white made transparent.
    ''' </summary>
    Friend Property LockImage As Bitmap
    ''' <summary>
    ''' Loads saved custom junction images and sets fonts and the form icon. It then builds the
    ''' cursors and adds the workspace toolbar once. Custom selecting and rubber-banding tools
    ''' replace GoDiagram's defaults. Finally it initializes the toolbox, applies the view
    ''' preferences and sets the magnifier menu defaults: medium eye size and 100% zoom.
    ''' </summary>
    Friend Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        JunctionImages.AddSavedCustomImages()

        LBL_ColoredPipes.Visibility = BarItemVisibility.Always ' FOR TESTING

        'Assign fonts and colors
        CommonControls.SetFonts(Me)

        'Icon for form
        Dim btm As New System.Drawing.Bitmap(FORMMenus.tb_Window_Workspace.Image)
        Me.Icon = CommonControls.IconFromBitmap(btm)

        Dim handOpenImage As System.Drawing.Bitmap = My.Resources.aft16_hand
        ' The pink colour in these cursor bitmaps becomes transparent before each bitmap is turned
        ' into an icon handle for its cursor. The two move cursors skip this step.
        handOpenImage.MakeTransparent(System.Drawing.Color.FromArgb(255, 174, 201))
        CursorHandOpen = New System.Windows.Forms.Cursor(handOpenImage.GetHicon())
        Dim handGrabImage As System.Drawing.Bitmap = My.Resources.aft16_handclosed
        handGrabImage.MakeTransparent(System.Drawing.Color.FromArgb(255, 174, 201))
        CursorHandGrab = New System.Windows.Forms.Cursor(handGrabImage.GetHicon())
        Dim renumberJctImage As System.Drawing.Bitmap = My.Resources.RenumberJunction
        renumberJctImage.MakeTransparent(System.Drawing.Color.FromArgb(255, 174, 201))
        CursorRenumberJct = New System.Windows.Forms.Cursor(renumberJctImage.GetHicon())
        Dim renumberPipeImage As System.Drawing.Bitmap = My.Resources.RenumberPipe
        renumberPipeImage.MakeTransparent(System.Drawing.Color.FromArgb(255, 174, 201))
        CursorRenumberPipe = New System.Windows.Forms.Cursor(renumberPipeImage.GetHicon())
        Dim moveImage As System.Drawing.Bitmap = My.Resources.aft16_Move
        CursorMove = New System.Windows.Forms.Cursor(moveImage.GetHicon())
        Dim moveEmptyImage As System.Drawing.Bitmap = My.Resources.aft16_MoveEmpty
        CursorEmpty = New System.Windows.Forms.Cursor(moveEmptyImage.GetHicon())

        'Workspace tool bar
        'Add Tool bar to tools collection
        If Not tbLoaded Then
            Call AddToolBar(StandaloneBarDockControl1, FORMMenus.tsb_Workspace)
        End If
        'Make sure Magnifer shows
        pnlDiagram.BringToFront()

        tbLoaded = True

        SetToolstripStyle()

        LockImage = My.Resources.ti_tb_Arrange_lock
        LockImage.MakeTransparent(System.Drawing.Color.White)

        'Mark as parent form
        Me.Tag = PrimaryWindowEnum.WORKSPACE_WINDOW

        'Ensure Diagram appears on top
        pnlDiagram.Dock = System.Windows.Forms.DockStyle.Fill


        DiagramWS.Grid.PenWidth = 0
        DiagramWS.BringToFront()

        DiagramWS.ReplaceMouseTool(GetType(GoToolSelecting), New AFTSelectingTool(DiagramWS))
        DiagramWS.ReplaceMouseTool(GetType(GoToolRubberBanding), New RENVEVIARubberBandingTool(DiagramWS))

        ' When the overview window exists, it is pointed at this diagram so it follows the
        ' diagram's view.
        If FormOverview Is Nothing Then
            'Do nothing
        Else
            FormOverview.DiagramMap.Observed = DiagramWS
        End If


        ' Activate default copy-paste property 
        If Not String.IsNullOrEmpty(My.Computer.Clipboard.GetText()) Then
            ' Clipboard text of at least 18 characters that starts with "NumberOfPipes",
            ' case-insensitively, is kept in UndoString so it is ready to paste. For example, text
            ' beginning "numberofpipes" also matches.
            If My.Computer.Clipboard.GetText.Length >= 18 Then
                If My.Computer.Clipboard.GetText.Substring(0, 13) = "NumberOfPipes" Then
                    UndoString = My.Computer.Clipboard.GetText
                End If
            End If
        End If
        If Not ToolboxInitialized Then
            initializeToolbox()
        End If

        Dim scalingObject = New ToolStripControlHost(PanelZoomCustom)

        ' The view preferences are applied to the diagram before the mode is reset to none.
        UpdateViewSettings(WorkspacePref, DiagramWS, Nothing, True)

        setWorkspaceMode(workspaceModeEnum.workspaceModeNone)

        'Set magnifier state
        FORMMDI.tb_Workspace_Magnifier.ImageOptions.Image = My.Resources.AFT16_Fisheye
        FORMMDI.tb_Workspace_Magnifier_EyeSizeLarge.Checked = False
        FORMMDI.tb_Workspace_Magnifier_EyeSizeMedium.Checked = True
        FORMMDI.tb_Workspace_Magnifier_EyeSizeSmall.Checked = False
        FORMMDI.tb_Workspace_Magnifier_ZoomSize100.Checked = True
        FORMMDI.tb_Workspace_Magnifier_ZoomSize200.Checked = False
        FORMMDI.tb_Workspace_Magnifier_ZoomSize50.Checked = False

    End Sub
    ''' <summary>
    ''' Toggles the magnifier and swaps the toolbar icon between its plain and checked images.
    ''' FormMagnifier must not be Nothing. Turning the magnifier off hides the form; turning it on
    ''' sets the flag and TopMost but does not call Show here.
    ''' </summary>
    Friend Sub MagnifierShowOrHide()

        If FormMagnifier.MagnifierVisible Then
            'Turn off
            FormMagnifier.MagnifierVisible = False
            FormMagnifier.Hide()
            FORMMDI.tb_Workspace_Magnifier.ImageOptions.Image = My.Resources.AFT16_Fisheye
        Else
            'Turn on
            FormMagnifier.MagnifierVisible = True
            FormMagnifier.TopMost = True
            FORMMDI.tb_Workspace_Magnifier.ImageOptions.Image = My.Resources.AFT16_FisheyeChecked
        End If

    End Sub
    ''' <summary>
    ''' All three zoom menu items are unchecked first, then the requested level is set on the
    ''' magnifier and its item is checked. Any other enum value leaves every item unchecked and the
    ''' magnifier zoom unchanged.
    ''' </summary>
    Friend Sub MagnifierZoom(ByVal ZoomLevel As AFTView_Magnifier_Form.MagnifierZoomEnum)

        'Uncheck all menus
        FORMMDI.tb_Workspace_Magnifier_ZoomSize100.Checked = False
        FORMMDI.tb_Workspace_Magnifier_ZoomSize200.Checked = False
        FORMMDI.tb_Workspace_Magnifier_ZoomSize50.Checked = False

        'Set ratio and check
        Select Case ZoomLevel
            Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100
                FormMagnifier.MagnifierZoom = AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100
                FORMMDI.tb_Workspace_Magnifier_ZoomSize100.Checked = True
            Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200
                FormMagnifier.MagnifierZoom = AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200
                FORMMDI.tb_Workspace_Magnifier_ZoomSize200.Checked = True
            Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50
                FormMagnifier.MagnifierZoom = AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50
                FORMMDI.tb_Workspace_Magnifier_ZoomSize50.Checked = True
            Case Else

        End Select

    End Sub

End Class
