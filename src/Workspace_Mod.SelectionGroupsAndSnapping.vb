' Decides whether a junction may be added, keeps selection flags on pipes, junctions and
' annotations in step with the SelectedObjs group, and switches the diagram between free, grid,
' orthogonal and isometric drawing. It also snaps or converts every pipe and junction in bulk,
' finds and removes duplicate pipe vertices, widens print extents to cover a background picture,
' and pushes overlapping junctions apart. The routines share the JctObj and PipeObj arrays
' (indexed 1 to MaxJctIndex and 1 to MaxPipeIndex), ComponentData.WorkspacePref and the
' FORMWorkspace.DiagramWS diagram. The SnapToGrid value stored by SetSnapToState is what lets the
' snapping routines run or exit, and SnapAllPipeAndJunctions relies on MoveJunctionOffAJunction
' after each junction snap.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraLayout
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Menu
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.CompilerServices
Imports Northwoods.Go
Imports System.Management
Imports System.Data.SqlClient
Imports System.IO.Path
Imports C1.C1Excel
Imports C1.C1Report
Imports DevExpress.XtraCharts
Imports DevExpress.XtraWizard
Imports System.Drawing.Printing

Partial Module Workspace_Mod

#Region "Unpending And Processing"

    Function OKToAddNewJunction() As Boolean

        Dim Msg As String

        ' The result starts as True and turns False only if one of the checks below sets a
        ' message.
        OKToAddNewJunction = True

        Msg = ""
        ' The limit checks come first and the read-only check runs only when under the limit. For
        ' example, with MaxAllowedJcts 10 and MaxJctIndex 10, 11 > 10 fails; a DemoType below 3
        ' gets the maximum-count message, and any other DemoType gets the Demo Option 3 message.
        If MaxJctIndex + 1 > MaxAllowedJcts And DemoType < 3 Then
            Msg = "Cannot add new junction. Maximum number of junctions allowed is " & ToSTR(MaxAllowedJcts) & "."
        ElseIf MaxJctIndex + 1 > MaxAllowedJcts Then
            Msg = "Cannot add pipes or junctions in Demo Option 3. You may only open one of the eight provided Sample files."
        ElseIf ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag <> 0 Then
            Msg = "Cannot add junctions in a read-only scenario."
        End If

        ' An empty message means every check passed, so no dialog appears and the function returns
        ' True.
        If String.IsNullOrEmpty(Msg) = False Then
            OKToAddNewJunction = False
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Function
#End Region

#Region "Selection Processing"

    ''' <summary>
    ''' Sets the pipe's own Selected flag and also registers the index with SelectedObjs, so both
    ''' stay in step.
    ''' </summary>
    Sub AddPipeToSelectedGroup(ByRef PipeIndex As Integer)
        PipeObj(PipeIndex).Selected = True
        SelectedObjs.AddSelectedPipe(PipeIndex)
    End Sub

    Sub AddAnnotationToSelectedGroup(ByRef AnnotationIndex As Integer)

        ' Errors from the two calls below are ignored only when EXE_Mode is set. Otherwise they
        ' propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        SelectedObjs.AddSelectedAnnotation(AnnotationIndex)

        ' Marks the annotation selected through the annotation manager, not through a Selected
        ' flag as the pipe and junction versions do.
        ComponentData.AnnotationMgr.SelectAnnotation(1, AnnotationIndex)

    End Sub

    Sub AddJctToSelectedGroup(ByRef JctIndex As Integer)
        JctObj(JctIndex).Selected = True
        SelectedObjs.AddSelectedJct(JctIndex)
    End Sub

    ''' <summary>
    ''' Mirrors AddPipeToSelectedGroup: it clears the pipe flag, then drops the index from
    ''' SelectedObjs.
    ''' </summary>
    Sub RemovePipeFromSelectedGroup(ByRef PipeIndex As Integer)
        PipeObj(PipeIndex).Selected = False

        SelectedObjs.RemoveSelectedPipe(PipeIndex)

    End Sub

    Sub RemoveJctFromSelectedGroup(ByRef JctIndex As Integer)
        Dim Idx, Jdx As Integer

        JctObj(JctIndex).Selected = False

        SelectedObjs.RemoveSelectedJct(JctIndex)

    End Sub

    Sub RemoveAnnotationFromSelectedGroup(ByRef AnnotationIndex As Integer)

        ' Unlike the pipe and junction removals, this does not call a SelectedObjs remove method.
        ' The selection arrays are refreshed by SetSelectedArrays after the flag is cleared.
        ComponentData.AnnotationMgr.Annotation(AnnotationIndex).Selected = False 'Set the Annotation to not selected

        SetSelectedArrays()

    End Sub

#End Region

#Region "Snapping Processing"

    Function GetGridSize() As Integer

        Dim BaseGridSize As Integer

        ' Indexes 0 and 2 both give 32. Index 1 gives 32 / 4 = 8, converted to Integer under
        ' Option Strict Off, and index 3 gives 64. Any other index assigns nothing, so the
        ' function returns 0.
        BaseGridSize = 32  'BaseGridSize is the default=Increment of 1
        Select Case ComponentData.WorkspacePref.GridSizeIndex
            Case 0
                GetGridSize = BaseGridSize
            Case 1
                GetGridSize = BaseGridSize / 4  'Increment of 0.25
            Case 2
                GetGridSize = BaseGridSize 'Increment of 1
            Case 3
                GetGridSize = BaseGridSize * 2   'Increment if 2
        End Select
    End Function

    Function GetWorkspaceColor() As System.Drawing.Color
        ' Falls back to the base color when there is no scenario manager or the current number is
        ' 0 or past NumScenarios. This also means Scenario(CurrentNumber) is only indexed when the
        ' number is within 1..NumScenarios.
        If ComponentData.ScenarioMgr Is Nothing Then
            GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceBaseColor
        ElseIf ComponentData.ScenarioMgr.CurrentNumber > ComponentData.ScenarioMgr.NumScenarios _
          Or ComponentData.ScenarioMgr.CurrentNumber = 0 Then
            GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceBaseColor
        ElseIf ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).DisconnectedFlag Then
            GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceOptimizedColor
        Else
            ' Generation picks the tint. For example, generation 2 gives the grandchild color, and
            ' 4, 5 or any higher value all give the Gen4 color.
            Select Case ComponentData.ScenarioMgr.Generation
                Case 0
                    GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceBaseColor
                Case 1
                    GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceChildColor
                Case 2
                    GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceGrandChildColor
                Case 3
                    GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceGen3Color
                Case Else
                    GetWorkspaceColor = ComponentData.WorkspacePref.WorkspaceGen4Color
            End Select
        End If
    End Function

    Sub SetSnapToState(ByVal State As Integer)
        ' Every snap button is released first, so only the buttons for the chosen state end up
        ' pressed.
        FORMMDI.tb_Arrange_SnaptoGrid.Down = False
        FORMMDI.tb_Arrange_SnaptoGridIsoLines.Down = False
        FORMMDI.tb_Arrange_SnaptoGridIsoPoints.Down = False
        FORMMDI.tb_Arrange_SnaptoGridIsoFree.Down = False
        ' -1 snaps to grid lines after a drag with isometric points off, 2 snaps to isometric
        ' points, and any other value (such as 0) turns snapping off and presses the free button.
        If State = -1 Then
            FORMWorkspace.DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.After
            FORMMDI.tb_Arrange_SnaptoGrid.Down = True
            FORMWorkspace.DiagramWS.SnapToIsometricPoints = False
            FORMMDI.tb_Arrange_SnaptoGridIsoLines.Down = True
        ElseIf State = 2 Then
            FORMWorkspace.DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.After
            FORMMDI.tb_Arrange_SnaptoGrid.Down = True
            FORMWorkspace.DiagramWS.SnapToIsometricPoints = True
            FORMMDI.tb_Arrange_SnaptoGridIsoPoints.Down = True
        Else
            FORMWorkspace.DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.None
            FORMMDI.tb_Arrange_SnaptoGrid.Down = False
            FORMWorkspace.DiagramWS.SnapToIsometricPoints = False
            FORMMDI.tb_Arrange_SnaptoGridIsoFree.Down = True
        End If

        ' The stored value is checked by the bulk snapping routines. SnapAllPipeAndJunctions and
        ' SnapAllPipeAndJunctionsTo2DFromISO return immediately when it is 0.
        ComponentData.WorkspacePref.SnapToGrid = State

    End Sub

    ''' <summary>
    ''' State is ByRef, so a caller that asked to turn orthogonal mode on sees State come back False
    ''' if the user cancels the prompt.
    ''' </summary>
    Sub SetOrthogonalState(ByRef State As Boolean, Optional ByRef SuppressQuestion As Boolean = False)

        Dim CursorState As Cursor
        Dim myText As String
        Dim result As Windows.Forms.DialogResult
        Const NumDesc As Short = 0

        ' With SuppressQuestion set, no prompt is shown and the cursor is left alone. The
        ' requested State is applied as given.
        If SuppressQuestion Then
            'This is used when inserting pipes with the mouse or the InsertPipes_Form during insertion.
        Else
            Dim FORMRadio As New General_RadioButtons_Form
            ' The current cursor is saved and set to the default arrow while the dialog is up,
            ' then restored after it closes.
            CursorState = Cursor.Current
            Cursor.Current = Cursors.Default
            ' message if turning orthogonal mode on
            If ComponentData.GeneralPref.ShowOrthoTips And State = True Then
                With FORMRadio
                    .ShowHelp = True

                    .HelpContextID = 87  '## WkspcUserGuideTopic
                    .ShowRemember = True
                    .NumOptions = 0
                    myText = "The orthogonal feature will convert all non-orthogonal pipes to orthogonal."
                    myText = myText & " Would you like to continue?"
                    .LBL_GeneralOptions.Text = myText
                    .Text = "Convert to Orthogonal Drawing"
                    .ArrangeForm(False)
                    result = .ShowDialog() 'Pop up the form on the screen
                    If result <> DialogResult.OK Then
                        State = False
                    Else
                        ' Ticking the remember box clears ShowOrthoTips. That preference also
                        ' gates the isometric prompt, so both prompts stop appearing.
                        If IsCheckBoxChecked(.CHK_RememberSelection) Then
                            ComponentData.GeneralPref.ShowOrthoTips = False
                        End If
                        ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal
                    End If
                End With
            End If
            Cursor.Current = CursorState
        End If

        ' Isometric is cleared first, because orthogonal and isometric drawing are exclusive.
        FORMMenus.tb_Arrange_Isometric.Checked = False

        ' The final State, possibly changed by the dialog, sets both the saved preference and the
        ' diagram's pipe drawing style.
        If State = True Then
            ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal
            FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal
        Else
            ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line
            FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
        End If
        FORMMenus.tb_Arrange_Orthogonal.Checked = State
        ' Exactly one of Orthogonal and 2D ends up checked, and Isometric is always left
        ' unchecked.
        If FORMMenus.tb_Arrange_Orthogonal.Checked Then
            FORMMenus.tb_Arrange_2D.Checked = False
            FORMMenus.tb_Arrange_Isometric.Checked = False
        Else
            FORMMenus.tb_Arrange_2D.Checked = True
            FORMMenus.tb_Arrange_Isometric.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Works like SetOrthogonalState. State is ByRef and comes back False when the user cancels the
    ''' conversion prompt.
    ''' </summary>
    Sub SetIsometricState(ByRef State As Boolean, Optional ByRef SuppressQuestion As Boolean = False)

        Dim result As Windows.Forms.DialogResult
        Dim myText As String
        Dim CursorState As Cursor
        Const NumDesc As Short = 0

        If SuppressQuestion Then
            'This is used when inserting pipes with the mouse or the InsertPipes_Form during insertion.
        Else
            Dim FORMRadio As New General_RadioButtons_Form
            CursorState = Cursor.Current
            Cursor.Current = Cursors.Default
            ' message if turning isometric mode on
            If ComponentData.GeneralPref.ShowOrthoTips And State = True And MaxPipeIndex + MaxJctIndex > 0 Then
                With FORMRadio
                    .ShowHelp = True
                    .HelpContextID = 87  '## WkspcUserGuideTopic
                    .ShowRemember = True
                    .NumOptions = 0
                    myText = "The isometric feature will convert all non-isometric pipes to isometric."
                    myText = myText & " Would you like to continue?"
                    .LBL_GeneralOptions.Text = myText
                    .Text = "Convert to Isometric Drawing"
                    .ArrangeForm(False)
                    result = .ShowDialog() 'Pop up the form on the screen
                    If result <> DialogResult.OK Then
                        State = False
                    Else
                        If IsCheckBoxChecked(.CHK_RememberSelection) Then
                            ComponentData.GeneralPref.ShowOrthoTips = False
                        End If
                        ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric
                    End If
                End With
            End If
            Cursor.Current = CursorState
        End If

        ' Orthogonal is cleared up front, because isometric and orthogonal drawing are exclusive.
        FORMMenus.tb_Arrange_Orthogonal.Checked = False

        If State = True Then
            ' iso mode on
            FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric
            ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric
        Else
            ' iso turned off
            FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
            ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line
        End If

        FORMMenus.tb_Arrange_Isometric.Checked = State

        ' Exactly one of Isometric and 2D ends up checked, and Orthogonal is always left
        ' unchecked.
        If FORMMenus.tb_Arrange_Isometric.Checked Then
            FORMMenus.tb_Arrange_2D.Checked = False
            FORMMenus.tb_Arrange_Orthogonal.Checked = False
        Else
            FORMMenus.tb_Arrange_2D.Checked = True
            FORMMenus.tb_Arrange_Orthogonal.Checked = False
        End If

    End Sub
    Friend Sub SnapAllPipeAndJunctions(Optional ByRef UpdateWorkspaceFlag As Boolean = True, Optional ByRef OverRideLock As Boolean = False,
                                       Optional ByVal SnapIsometricPipes As Boolean = False, Optional ByVal FromArrangeMenu As Boolean = False)
        Dim WkspcChangedFlag As Boolean
        Dim PipeIdx As Integer
        Dim JctIdx As Integer
        Dim CurrentJct As JunctionCommon
        Dim PriorJct As JunctionCommon
        Dim JctWasMoved As Boolean

        ' Nothing is snapped when snapping is off (SnapToGrid 0) or the workspace form has
        ' snapping suppressed.
        If ComponentData.WorkspacePref.SnapToGrid = 0 Then Exit Sub
        If FORMWorkspace.SuppressSnapping Then Exit Sub

        WkspcChangedFlag = False

        ' When undo is not suppressed, everything is selected so that the SelectionMoved call at
        ' the end records the whole snap as one workspace-movement undo set.
        If SelectedObjs.SuppressWorkspaceUndo = False Then
            SelectedObjs.SelectAllObjects()
        End If

        For JctIdx = 1 To MaxJctIndex
            CurrentJct = JctObj(JctIdx)
            PriorJct = JctObj(JctIdx)

            ' Each junction is snapped to the grid and then pushed off any junction it now
            ' overlaps, before the next junction is processed.
            PriorJct.GoJunction.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)

            MoveJunctionOffAJunction(PriorJct.GoJunction, FORMWorkspace.DiagramWS)

            PriorJct = Nothing
            CurrentJct = Nothing

        Next JctIdx

        ' Pipes are snapped after all junctions have their final positions.
        For PipeIdx = 1 To MaxPipeIndex
            ' SnapIsometricPipes clears each pipe's NoSnap flag, so pipes marked that way are
            ' included in this pass.
            If SnapIsometricPipes Then
                PipeObj(PipeIdx).NoSnap = False
            End If
            PipeObj(PipeIdx).GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
        Next PipeIdx

        If SelectedObjs.SuppressWorkspaceUndo = False Then
            SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement, True, FromArrangeMenu)
        End If
    End Sub

    Friend Sub SnapAllPipeAndJunctionsToISOFrom2D(Optional ByRef UpdateWorkspaceFlag As Boolean = True, Optional ByRef OverRideLock As Boolean = False)
        Dim WkspcChangedFlag As Boolean
        Dim PipeIdx As Integer
        Dim FirstPointBounds As New PointF(Single.MaxValue, Single.MaxValue)
        Dim JctIdx As Integer
        Dim CurrentLoc As PointF

        ' Unlike SnapAllPipeAndJunctions, this conversion does not test the SnapToGrid preference.
        ' Only SuppressSnapping stops it.
        If FORMWorkspace.SuppressSnapping Then Exit Sub


        ' Bounds are recomputed before any pipe or junction is converted.
        FORMWorkspace.DiagramWS.AFTBoundsCompute(False)

        ' FirstPointBounds starts at Single.MaxValue in both coordinates and is handed to every
        ' pipe and junction conversion call. The value it holds afterward is aligned below.
        For PipeIdx = 1 To MaxPipeIndex
            PipeObj(PipeIdx).GoPipe.AFTSnapToGridISOFrom2d(FORMWorkspace.DiagramWS, FirstPointBounds)
        Next PipeIdx

        For JctIdx = 1 To MaxJctIndex
            With JctObj(JctIdx)
                ' Each junction label goes back to its default location before the junction is
                ' converted, and labels are refreshed at the end.
                .WSLabelDefaultLocation = True
                .UpdateJctLabel(True)
                .GoJunction.AFTSnapToGridISOFrom2d(FORMWorkspace.DiagramWS, FirstPointBounds)
            End With
        Next JctIdx


        ' The bound is rounded down to a 64 step in X and a 32 step in Y, then moved one more step
        ' back. For example, 200,100 gives 200 - 8 - 64 = 128 and 100 - 4 - 32 = 64. VB Mod keeps
        ' the sign, so -10 becomes -10 + 10 - 64 = -64.
        FirstPointBounds.X = FirstPointBounds.X - (FirstPointBounds.X Mod 64) - 64
        FirstPointBounds.Y = FirstPointBounds.Y - (FirstPointBounds.Y Mod 32) - 32

        ' Every pipe and then every junction is shifted by the same offset. With the bound 128,64
        ' above, a point at 200,100 lands at 72,36.
        For PipeIdx = 1 To MaxPipeIndex

            CurrentLoc = PipeObj(PipeIdx).GoPipe.Location
            CurrentLoc = New PointF(CurrentLoc.X - FirstPointBounds.X, CurrentLoc.Y - FirstPointBounds.Y)
            PipeObj(PipeIdx).GoPipe.DoMove(FORMWorkspace.DiagramWS, PipeObj(PipeIdx).GoPipe.Location, CurrentLoc)

        Next PipeIdx


        For JctIdx = 1 To MaxJctIndex
            CurrentLoc = JctObj(JctIdx).GoJunction.Location

            CurrentLoc = New PointF(CurrentLoc.X - FirstPointBounds.X, CurrentLoc.Y - FirstPointBounds.Y)

            JctObj(JctIdx).GoJunction.DoMove(FORMWorkspace.DiagramWS, JctObj(JctIdx).GoJunction.Location, CurrentLoc)

        Next JctIdx

        UpdateWorkspaceLabels(False)


    End Sub

    Friend Sub SnapAllPipeAndJunctionsTo2DFromISO(Optional ByRef UpdateWorkspaceFlag As Boolean = True, Optional ByRef OverRideLock As Boolean = False)
        Dim WkspcChangedFlag, OkToMove As Boolean
        Dim PipeIdx As Integer
        Dim JctIdx As Integer
        Dim CurBounds As RectangleF
        Dim CurScrnBounds As RectangleF
        Dim CurSelectedBounds As AFTBounds
        Dim BoundsTL As PointF

        ' Returns early when snapping is off, unlike the ISO-from-2D conversion.
        If ComponentData.WorkspacePref.SnapToGrid = 0 Then Exit Sub

        WkspcChangedFlag = False

        FORMWorkspace.DiagramWS.AFTBoundsCompute(False)

        CurBounds = FORMWorkspace.DiagramWS.AFTBoundsAll()
        ' The shift is the drawing's right and bottom edges, each rounded down to a multiple of
        ' 64. For example, Left 100 and Width 300 give 400 - (400 Mod 64) = 384, so the whole
        ' drawing moves by a grid-aligned amount before conversion.
        BoundsTL = New PointF(CurBounds.Left + CurBounds.Width - (CurBounds.Left + CurBounds.Width) Mod 64, CurBounds.Top + CurBounds.Height - (CurBounds.Top + CurBounds.Height) Mod 64)
        FORMWorkspace.DiagramWS.AFTMoveAll(BoundsTL.X, BoundsTL.Y)

        For PipeIdx = 1 To MaxPipeIndex
            PipeObj(PipeIdx).GoPipe.AFTSnapToGrid2DFromISO(FORMWorkspace.DiagramWS)
        Next PipeIdx

        For JctIdx = 1 To MaxJctIndex
            With JctObj(JctIdx)
                .GoJunction.AFTSnapToGrid2DFromISO(FORMWorkspace.DiagramWS)
            End With
        Next JctIdx

        ' Switches the drawing mode and menus to plain line mode with the prompt suppressed, after
        ' every object has been converted.
        SetIsometricState(False, True)

        ' After conversion, all objects are selected and moved so their combined top-left sits at
        ' 64,64. For example, a selected Left of 900 moves by -900 + 64 = -836.
        FORMWorkspace.DiagramWS.AFTBoundsCompute(False)
        FORMWorkspace.DiagramWS.SelectAll()
        CurSelectedBounds = FORMWorkspace.DiagramWS.AFTBoundsSelectedAll()
        BoundsTL = New PointF(CurBounds.Left, CurBounds.Top)
        FORMWorkspace.DiagramWS.AFTMoveAll(-CurSelectedBounds.Left + 64, -CurSelectedBounds.Top + 64)
        UpdateWorkspaceLabels(False)


    End Sub

    ''' <summary>
    ''' Returns True if any interior vertex shares exact workspace coordinates with another vertex
    ''' of the same pipe. With RemoveVertices set, each such interior vertex is also removed.
    ''' </summary>
    Friend Function DuplicatePipeVertices(ByRef PipeIndex As Integer, Optional ByRef RemoveVertices As Boolean = False) As Boolean
        Dim PipeRef As Pipe_Cls
        Dim Vertex1 As Integer
        Dim Vertex2 As Integer
        Dim LastVertex As Integer
        Dim FirstVertex As Integer

        DuplicatePipeVertices = False

        PipeRef = PipeObj(PipeIndex)
        LastVertex = PipeRef.NumVerticies - 1
        FirstVertex = 2
        ' Only interior vertices (2 to NumVerticies - 1) are candidates, so the endpoints are
        ' never removed. A pipe with two vertices runs no iterations and returns False.
        For Vertex1 = LastVertex To FirstVertex Step -1
            ' Each candidate is compared against every vertex, endpoints included. The loop runs
            ' from high index to low, so a removal only shifts vertices that were already checked.
            For Vertex2 = 1 To PipeRef.NumVerticies
                If Vertex2 <> Vertex1 Then
                    If PipeRef.Xwksp(Vertex1) = PipeRef.Xwksp(Vertex2) And _
                     PipeRef.Ywksp(Vertex1) = PipeRef.Ywksp(Vertex2) Then
                        DuplicatePipeVertices = True
                        If RemoveVertices Then
                            PipeRef.RemoveVertex(Vertex1)
                            ' After a removal the inner loop stops, because the vertex count has
                            ' changed. For example, the vertices (0,0),(10,0),(10,0),(20,0) lose
                            ' vertex 3, leaving 3 vertices, and the function returns True.
                            Exit For
                        End If
                    End If
                End If
            Next Vertex2
        Next Vertex1

        PipeRef = Nothing

    End Function

    Function MinPipeLength() As Single
        ' A fixed minimum pipe length of 8 workspace units.
        MinPipeLength = 8
    End Function

#End Region

#Region "Menu Processing"

    Sub RefreshObjectStatus()
        ' Object status is recomputed only while the Show Object Status view button is pressed.
        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            SetModelDefinedStatus(0, True)
        End If

    End Sub

#End Region

#Region "Background Picture Printing"

    ''' <summary>
    ''' The four Farthest arguments are ByRef running extremes supplied by the caller. This routine
    ''' only widens them to include the background picture, and it never shrinks them.
    ''' </summary>
    Friend Sub FindBackgroundPicExtremeLocations(ByRef PrimaryWindow As Integer, ByRef FarthestOnLeft As Single, ByRef FarthestOnRight As Single, ByRef FarthestOnTop As Single, ByRef FarthestOnBottom As Single)
        Dim CurLeft As Single
        Dim CurRight As Single = -1
        Dim CurTop As Single
        Dim CurBottom As Single
        Dim BkgrndPicDrawn As Boolean

        BkgrndPicDrawn = False
        If Print_Form.PrintBackgroundPicture Then
            ' Only window 5, which checks the visual output's background flag, and window 1, which
            ' checks the workspace's picture, are considered. Any other window leaves the extremes
            ' untouched.
            Select Case PrimaryWindow
                Case 5
                    If VisualOutput.ShowBackgroundPicture Then
                        BkgrndPicDrawn = True
                        CurLeft = 0
                        CurTop = 0
                    End If

                Case 1
                    If FORMWorkspace.BackgroundPictureExists Then
                        BkgrndPicDrawn = True
                        CurLeft = 0
                        CurTop = 0
                    End If
            End Select


        End If

        ' When a picture counts, its left and top are 0, its right is -1 and its bottom is 0. For
        ' example, a FarthestOnLeft of 50 becomes 0, while right and bottom change only if the
        ' caller's values are below -1 and 0.
        If BkgrndPicDrawn Then
            If CurLeft < FarthestOnLeft Then FarthestOnLeft = CurLeft
            If CurTop < FarthestOnTop Then FarthestOnTop = CurTop
            If CurRight > FarthestOnRight Then FarthestOnRight = CurRight
            If CurBottom > FarthestOnBottom Then FarthestOnBottom = CurBottom
        End If

    End Sub

#End Region
    ''' <summary>
    ''' Repeatedly shifts jct right by one grid step until its image overlaps no other junction
    ''' image. Attached pipe ends are dragged along, and JunctionWasMoved is set if any shift
    ''' happened.
    ''' </summary>
    Friend Sub MoveJunctionOffAJunction(ByVal jct As AFTView_Junction, diagram As AFTDiagram, Optional ByRef JunctionWasMoved As Boolean = False)
        Dim collision As AFTView_Junction
        Dim collectionFound As Boolean = False
        ' The loop ends after a full pass with no move. Any object seen without a move, including
        ' jct itself, sets the flag True, while a move sets it False and breaks out so the area is
        ' searched again at the new position.
        While collectionFound = False
            ' Looks up to 100 objects within jct's image bounds.
            Dim JctsFound As GoCollection = diagram.PickObjectsInRectangle(True, True, jct.Image.Bounds, CType(2, GoPickInRectangleStyle), Nothing, 100)
            For Each current As GoObject In JctsFound
                If TypeOf current Is AFTView_Junction Then
                    If current Is jct Then
                        collectionFound = True
                    Else
                        collision = DirectCast(current, AFTView_Junction)
                        If collision.Image.Bounds.IntersectsWith(jct.Image.Bounds) Then
                            ' The step is the isometric right-snap distance in isometric mode and
                            ' one grid cell width otherwise. For example, with a 32 wide cell, a
                            ' junction at X 100 moves to 132, and to 164 if another junction
                            ' overlaps there too.
                            If diagram.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                                jct.DoMove(diagram, jct.Location, New PointF(jct.Location.X + CType(diagram.Grid, AFTViewGrid).AFTIsometricSnapRightDistance, jct.Location.Y))
                            Else
                                jct.DoMove(diagram, jct.Location, New PointF(jct.Location.X + diagram.GridCellSize.Width, jct.Location.Y))
                            End If
                            JunctionWasMoved = True
                            ' MoveCounter is bumped only when the junction moved differs from the
                            ' last one moved, so consecutive shifts of the same junction count
                            ' once.
                            If LastJunctionIndex = jct.AFTJunction.JctIndex Then

                            Else
                                MoveCounter = MoveCounter + 1
                            End If
                            LastJunctionIndex = jct.AFTJunction.JctIndex
                            ' Pipes ending at the junction get their first point set to the new
                            ' image center, and pipes starting there get their last point set to
                            ' it, so the links follow the moved junction.
                            If jct.Port.LinksCount > 0 Then
                                For Each plnk As AFTView_Pipe In jct.DestinationLinks
                                    plnk.RealLink.SetPoint(0, jct.Image.Center)
                                Next plnk
                                For Each plnk As AFTView_Pipe In jct.SourceLinks
                                    plnk.RealLink.SetPoint(plnk.RealLink.PointsCount - 1, jct.Image.Center)
                                Next plnk
                            End If
                            collectionFound = False
                            Exit For
                        Else
                            collectionFound = True
                        End If
                    End If
                Else
                    collectionFound = True
                End If
            Next
        End While
    End Sub
End Module
