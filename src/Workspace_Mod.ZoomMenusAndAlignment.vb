' Gives the pipe-flow workspace diagram and the visual report their display behavior: coloring
' pipes that carry a chosen design requirement, keeping the Zoom Custom menu caption in step with
' the current zoom, centering pipe ends on their junction icons, aligning selected diagram
' objects, and building lists of pipe indices. Every routine works on shared global state, chiefly
' the 1-based PipeObj and JctObj arrays bounded by MaxPipeIndex, plus the FORMWorkspace,
' FORMVisual and FORMMenus forms. The alignment routine moves every shape through doMove, so pipes
' are re-snapped to the grid after they move. Option Compare Text makes every "=" and "<>" between
' strings in this module case-insensitive, including the design requirement name match.
Option Compare Text

Imports System.Math
Imports AFTConstants.AFTErrors
Imports AFTConstants.LDFilesStr
Imports AFTConstants.MathConstants
Imports AFTConstants.ProjectFormats
Imports AFTConstants.GoDataConstants
Imports CodeBase.Common_Mod
Imports CodeBase.CommonConstants
Imports CodeBase.CommonStrings
Imports CodeBase.ComponentData
Imports CodeBase.FileIO_Mod
Imports CodeBase.GlobalDeclarations
Imports CodeBase.HelpDisplayProcs_Mod
Imports CodeBase.InputControls_Mod
Imports CodeBase.JunctionCalcs
Imports CodeBase.Model_Cls
Imports CodeBase.Pipe_Cls
Imports CodeBase.PipeCalcs
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Model
Imports EGIS.ShapeFileLib
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports System.Linq
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Utils.Menu
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports CodeBase.EZXml_Mod
Imports DevExpress.XtraSpreadsheet
Imports CodeBase.Reports_Mod
Imports CodeBase.Workspace_Mod
Imports DevExpress.XtraSpreadsheet.Services.Implementation
Imports DevExpress.XtraRichEdit.Fields
Imports DevExpress.Utils
Imports System.Net.Mail
Imports C1.Win.C1Ribbon
Imports Northwoods.Go
Imports DevExpress.XtraEditors.Controls
Imports System.Runtime.InteropServices
Imports DevExpress.Drawing
Imports System.Web.UI
Imports ParametricDataDotNetStandard
Imports Northwoods.Go.Draw
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraRichEdit.Commands.Internal
Imports Markup = DevExpress.Office.Utilities
Imports DevExpress.Office.Utilities

Partial Module Workspace_Mod

    ''' <summary>
    ''' Resets any other link coloring and the Optimization color-links button first, because only
    ''' one pipe coloring scheme can show at a time. Then either clears the design requirement
    ''' coloring or paints the matching pipes and updates the workspace caption.
    ''' </summary>
    Friend Sub ShowPipeDesignReqsInColor(iDR As Integer, Optional Clear As Boolean = False, Optional FromCommand As Boolean = False)

        ' This procedure colors pipes on the workspace by design requirement

        ' iDR = Index of Design requirement to color workspace by
        ' Clear = true then pipes are cleared of colors and DR will be set to 0
        ' FromCommand = true if being called from Design Requirements menu

        Dim sDesignReq As String 'design requirement name
        Dim i As Integer, iPipeColored As Integer


        ' When Clear is True, iDR is ignored. No name is looked up, so an index below 1 is
        ' accepted when clearing.
        If Not Clear Then

            'get DR name
            If iDR < 1 Then Return
            ' iDR is a 1-based index into the constraint sets. Values below 1 return before any
            ' state changes, so the existing coloring stays as it is.
            sDesignReq = PipeConstraints.ConstraintSet(iDR).SetName

        End If

        'Make sure color by ID is off
        WorkspacePipeLinkColorMode = LinkColorModeEnum.LinkColorNone

        'Uncheck grid mode
        previousGroupColored = 0
        ' Both Checked and Pressed are reset so the ribbon button shows as off, whichever property
        ' the ribbon draws from.
        FORMMenus.tb_Optimization_ColorLinks.Checked = False
        FORMMenus.tb_Optimization_ColorLinks.Pressed = False

        ' Every pipe loses its link color before any new coloring is applied, so pipes that
        ' matched an earlier requirement do not stay green.
        For i = 1 To MaxPipeIndex
            With PipeObj(i)
                .WkspLinkPipeColor = Color.Empty
            End With
        Next

        'Indicate no DR colors
        If Clear Then

            'clear pipe colors
            WorkspacePipeDRColorMode = 0

            ' Hiding the caption link is the only visible sign that design requirement coloring is
            ' off, since every pipe color was just emptied.
            FORMWorkspace.LBL_ColoredPipes.Links(0).Visible = False

        Else

            ' The active index is stored before coloring starts, so the menu refresh at the end
            ' can read which requirement is shown.
            WorkspacePipeDRColorMode = iDR

            'Color pipes
            iPipeColored = 0
            ' An empty set name colors nothing, but the caption and mode are still set, and the
            ' caption reports 0 pipes.
            If sDesignReq <> "" Then
                If MaxPipeIndex > 0 Then
                    ' A pipe is colored when any of its constraint entries has the same name as
                    ' the set, compared without regard to case. For example, with 3 matching pipes
                    ' the caption ends "(3 pipes)".
                    For i = 1 To UBound(PipeObj)
                        With PipeObj(i)
                            Dim numCon As Integer = .NumConstraints
                            For iDRLoc = 1 To numCon

                                Dim constraint_name As String = .ConstraintName(iDRLoc)
                                If constraint_name = sDesignReq Then

                                    'color pipe
                                    PipeObj(i).WkspLinkPipeColor = Color.LimeGreen
                                    ' The counter goes up once for each matching constraint entry
                                    ' rather than once for each pipe.
                                    iPipeColored += 1

                                End If
                            Next
                        End With
                    Next
                End If
            End If

            With FORMWorkspace
                .BackgroundImageLayout = ImageLayout.None
                ' The background image is shown at its natural size and position while pipes are
                ' colored by requirement.
                .BackgroundImage = My.Resources.Sizing_DesignRequirements_def

                'Indicate DR colors
                .LBL_ColoredPipes.Caption = "Pipes Colored by Design Requirement: " & sDesignReq & " (" & iPipeColored & " pipes)"

            End With

            FORMWorkspace.LBL_ColoredPipes.Links(0).Visible = True

        End If

        'redraw diagram
        FORMWorkspace.DiagramWS.Invalidate()

        ' The menu states are refreshed only when the call came from the Design Requirements menu,
        ' so other callers must refresh the menus themselves if needed.
        If FromCommand Then
            'update menu states
            RefreshDRColorsMenu()
            RefreshPipeColorsMenu()
        End If


    End Sub

    ''' <summary>
    ''' Always reports that no slurry mode is active, whatever the model holds.
    ''' </summary>
    Friend Function SlurryMode() As slurrymodeEnum
        Return slurrymodeEnum.slurrymodeNone
    End Function

    Friend Sub TestColors()

        Dim iR As Integer = 100
        Dim iG As Single = 100
        Dim iB As Single = 100
        Dim i2R As Single = 5000
        Dim i2G As Single = 200
        Dim i2B As Integer = -1

    End Sub

    ''' <summary>
    ''' Sets the visual report zoom as a fraction, then re-places the legend text for the new scale.
    ''' A NewSize of 150 gives a Zoom of 1.5.
    ''' </summary>
    Friend Sub ZoomVisualReport(ByRef OldSize As Integer, ByRef NewSize As Integer)

        ' OldSize = Old zoom percentage
        ' NewSize = New zoom percentage
        Dim ZoomAdjustment As Single

        With FORMVisual

            .Zoom = NewSize / 100
            ZoomAdjustment = NewSize / OldSize

            ' With no report content there is no legend to re-place, so only the zoom factor
            ' changes.
            If .ContentExists Then

                'turn off labels temporarily to make ZoomLegend runs correctly
                ChangeVisualReportLabelVisibility(False)

                ' Labels are hidden just before this call so the legend is placed against the
                ' diagram without labels in the way.
                PlaceVRLegendTextOnDiagram()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Maps the workspace zoom to a preset index, then sets the Zoom Custom menu caption. The
    ''' percentage is shown only when the zoom is not one of the presets.
    ''' </summary>
    Friend Sub UpdateWorkspaceZoomMenu()

        Dim ZoomIndex As Integer
        With FORMWorkspace

            ' Each preset is matched within plus or minus 0.001 so floating-point drift still
            ' counts as a preset. The presets are 1.0, 0.75, 0.5 and 0.25.
            If .Zoom >= 0.999F AndAlso .Zoom <= 1.001F Then
                ZoomIndex = 0
            ElseIf .Zoom >= 0.749F AndAlso .Zoom <= 0.751F Then
                ZoomIndex = 1
            ElseIf .Zoom >= 0.499F AndAlso .Zoom <= 0.501F Then
                ZoomIndex = 2
            ElseIf .Zoom >= 0.249F AndAlso .Zoom <= 0.251F Then
                ZoomIndex = 3
            Else
                ' Any other zoom goes to the custom case. For example, a Zoom of 0.6 gives
                ' CShort(60), and the caption becomes Zoom Custom with "60%" passed through
                ' AddParen, followed by "...".
                ZoomIndex = 5
            End If

        End With

        'update Zoom menu state
        If ZoomIndex < 5 Then
            ' A preset zoom leaves the caption without a percentage, because the preset menu
            ' entries already describe it.
            FORMMenus.tb_View_ZoomCustom.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Zoom Custom") & "..."
        Else
            FORMMenus.tb_View_ZoomCustom.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Zoom Custom") &
                   " " & AddParen(ToSTR(CShort(100 * FORMWorkspace.Zoom)) & "%") & "..."
        End If

    End Sub

    ''' <summary>
    ''' Does the same preset matching as the workspace version, but for the visual report zoom, and
    ''' writes to the same menu item.
    ''' </summary>
    Friend Sub UpdateVisualReportZoomMenu()

        Dim ZoomIndex As Integer
        With FORMVisual
            If .Zoom >= 0.999F AndAlso .Zoom <= 1.001F Then
                ZoomIndex = 0
            ElseIf .Zoom >= 0.749F AndAlso .Zoom <= 0.751F Then
                ZoomIndex = 1
            ElseIf .Zoom >= 0.499F AndAlso .Zoom <= 0.501F Then
                ZoomIndex = 2
            ElseIf .Zoom >= 0.249F AndAlso .Zoom <= 0.251F Then
                ZoomIndex = 3
            Else
                ZoomIndex = 5
            End If
        End With

        'update Zoom menu state
        If ZoomIndex < 5 Then
            FORMMenus.tb_View_ZoomCustom.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Zoom Custom") & "..."
        Else
            ' For a custom zoom this branch uses the literal English text instead of the language
            ' string lookup.
            FORMMenus.tb_View_ZoomCustom.Text = "Zoom Custom " & AddParen(ToSTR(CShort(100 * FORMVisual.Zoom)) &
                                          "%") & "..."
        End If


    End Sub

    ''' <summary>
    ''' When automatic adjustment is on, moves each end of one pipe that falls inside its junction's
    ''' 32-by-32 box to the center of that box. For example, with CenterX 100 and CenterY 200, an
    ''' upstream end at (110, 220) lies inside [100, 132] by [200, 232] and moves to (116, 216).
    ''' </summary>
    Friend Sub AdjustSinglePipe(ByRef PipeIndex As Integer)
        Dim i As Integer
        Dim Xmin As Single
        Dim iJct As Integer
        Dim Ymin As Single
        Dim Xmax As Single
        Dim Ymax As Single
        Dim XAchange, YAchange As Single

        If EXE_Mode Then
            ' Runtime errors are suppressed only in EXE_Mode. Elsewhere, a bad junction index or
            ' vertex index raises an error.
            On Error Resume Next
        End If

        ' Nothing is changed when automatic adjustment is off or when the pipe is locked.
        If Not WorkspacePref.AutoAdjust Then Exit Sub
        With PipeObj(PipeIndex)
            If .Locked Then Exit Sub
            ' A label greater than zero means the end is connected. The label is a tag, so it is
            ' converted to a JctObj index before use.
            If .UpstreamJctLabel > 0 Then

                iJct = JctIndexFromTag(.UpstreamJctLabel)

                'compute bounds of junction
                i = 32
                ' CenterX and CenterY are used as the top-left corner of the box. That is why the
                ' new end point adds half the box size to them.
                With JctObj(iJct)
                    Xmin = .CenterX
                    Ymin = .CenterY
                    Xmax = Xmin + i
                    Ymax = Ymin + i
                End With
                ' The test is inclusive on all four edges, so an end lying exactly on the box
                ' border is also moved.
                If .Xwksp(1) >= Xmin And .Xwksp(1) <= Xmax Then
                    If .Ywksp(1) >= Ymin And .Ywksp(1) <= Ymax Then

                        'adjust position of upstream end
                        XAchange = .Xwksp(1)
                        YAchange = .Ywksp(1)
                        .Xwksp(1) = Xmin + i / 2
                        .Ywksp(1) = Ymin + i / 2

                        'If orthogonal mode then recalculate pipe
                        If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal Then
                            ' In orthogonal mode the neighboring vertex is moved too, keeping the
                            ' first segment axis-aligned. If the second vertex shared the old X,
                            ' it takes the new X. Otherwise, if it shared the old Y, it takes the
                            ' new Y.
                            If Not .IsPipeOrthogonal() Then
                                'first resolve direction
                                If .Xwksp(2) = XAchange Then
                                    .Xwksp(2) = .Xwksp(1)
                                ElseIf .Ywksp(2) = YAchange Then
                                    .Ywksp(2) = .Ywksp(1)
                                End If
                            End If
                        End If

                        ' The label is repositioned because the pipe's geometry has changed.
                        .UpdateLabel(True)
                    End If
                End If
            End If
            ' The downstream end is tested through PointEnd, but the stored vertex
            ' Xwksp(NumVerticies) is what gets moved. The two are expected to describe the same
            ' point.
            If .DownstreamJctLabel > 0 Then
                iJct = JctIndexFromTag(.DownstreamJctLabel)
                'compute bounds of junction
                i = 32
                With JctObj(iJct)
                    Xmin = .CenterX
                    Ymin = .CenterY
                    Xmax = Xmin + i
                    Ymax = Ymin + i
                End With
                If .PointEnd.X >= Xmin And .PointEnd.X <= Xmax Then
                    If .PointEnd.Y >= Ymin And .PointEnd.Y <= Ymax Then

                        'adjust position of downstream end
                        XAchange = .Xwksp(.NumVerticies)
                        YAchange = .Ywksp(.NumVerticies)
                        ' The last vertex moves to the box center, using the same half-size offset
                        ' as the upstream end.
                        .Xwksp(.NumVerticies) = Xmin + i / 2
                        .Ywksp(.NumVerticies) = Ymin + i / 2

                        'If orthogonal mode then recalculate pipe
                        If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal Then
                            If Not .IsPipeOrthogonal() Then
                                'first resolve direction
                                If .Xwksp(.NumVerticies - 1) = XAchange Then
                                    ' This mirrors the upstream case with the next-to-last vertex,
                                    ' so the final segment stays horizontal or vertical.
                                    .Xwksp(.NumVerticies - 1) = .Xwksp(.NumVerticies)
                                ElseIf .Ywksp(.NumVerticies - 1) = YAchange Then
                                    .Ywksp(.NumVerticies - 1) = .Ywksp(.NumVerticies)
                                End If
                            End If
                        End If

                        .UpdateLabel(True)

                    End If
                End If
            End If
        End With

    End Sub

    ' ///////////////////////////////////////////////////////////////////
    ' //// Aligning Objects
    ' ///////////////////////////////////////////////////////////////////
    Public Function doMove(ByVal v As AFTDiagram, ByVal o As GoObject, ByVal p As PointF)
        ' Moves any diagram object from its current location to p. Pipes are then snapped to the
        ' grid, with an undefined undo action set.
        If TypeOf (o) Is AFTView_Pipe Then
            o.DoMove(v, o.Location, p)
            CType(o, AFTView_Pipe).AFTSnapToGrid(v, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
        Else
            o.DoMove(v, o.Location, p)
        End If

    End Function

    ''' <summary>
    ''' Aligns the selected junctions, the selected free-standing pipes, or both, against one
    ''' bounding box. Junctions are aligned by their icon center, and pipes by the edges of their
    ''' link rectangle.
    ''' </summary>
    Public Sub AlignObjects(ByVal Objs As objtypesEnum, align As AlignObjectsEnum, Diagram As AFTDiagram)
        ' This procedure aligns the selected objects based on the passed alignment flag

        Dim Bds As AFTBounds
        Dim SelObject As GoObject
        Dim j2 As AFTView_Junction

        ' When no diagram is passed, the main workspace diagram is used.
        If Diagram Is Nothing Then
            Diagram = FORMWorkspace.DiagramWS
        End If

        ' The bounds are recomputed before any of them are read, so the bounding box reflects the
        ' current selection and positions.
        Diagram.AFTBoundsCompute(True)

        ' An empty selection ends the procedure before the locked-object prompt can appear.
        If Diagram.Selection.Count = 0 Then
            Exit Sub
        End If

        'check for locked elements
        For Each SelObject In Diagram.Selection

            ' A junction image's parent is its junction view. The prompt appears at the first
            ' locked item found. Answering Yes stops checking and aligns everything, locked items
            ' included. Answering No cancels the whole alignment.
            If TypeOf SelObject Is AFTDiagramImage Then
                j2 = SelObject.Parent
                If j2.AFTJunction.Locked Then
                    Dim sMsg As String = "Some of the objects you are trying to rotate are locked." &
                                     "  Do you still want to align the objects?"
                    If ShowMessage(sMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf TypeOf SelObject Is AFTView_Pipe Then
                If CType(SelObject, AFTView_Pipe).AFTPipe.Locked Then
                    Dim sMsg As String = "Some of the objects you are trying to rotate are locked." &
                                     "  Do you still want to align the objects?"
                    If ShowMessage(sMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' The reference box depends on which kinds of object are being aligned. The junction and
        ' combined boxes come from the align-specific bounds properties.
        Select Case Objs
            Case objtypesEnum.objtypeBoth
                Bds = Diagram.AFTBoundsSelectedAllAlign
            Case objtypesEnum.objtypePipe
                Bds = Diagram.AFTBoundsSelectedPipes
            Case objtypesEnum.objtypeJct
                Bds = Diagram.AFTBoundsSelectedJunctionsAlign
        End Select

        Dim moveShape As AFTView_Junction
        Dim dx As Single
        Dim dy As Single
        Dim p1 As Single
        Dim p2 As Single

        ' Each junction is moved by the offset between its icon center and the target edge or
        ' midline. For example, Lefts with Bds.Left = 100 and a center X of 130 gives dx = 30,
        ' which moves the junction 30 units left.
        If Objs = objtypesEnum.objtypeBoth Or Objs = objtypesEnum.objtypeJct Then
            For Each moveShape In Diagram.AFTListJunctionsSelected
                Select Case align
                    Case AlignObjectsEnum.Bottoms
                        ' The offset is computed from the icon center but applied to Location, so
                        ' the icon center lands on the bottom edge of the box.
                        dy = Bds.bottom - moveShape.Image.Center.Y
                        doMove(Diagram, moveShape, New PointF(moveShape.Location.X, moveShape.Location.Y + dy))

                    Case AlignObjectsEnum.Centers 'OK
                        ' The horizontal midpoint of the box. With snap on it is rounded down to a
                        ' grid line: a midpoint of 155 with a 20-unit cell becomes 155 - 15 = 140.
                        dx = (Bds.Right - Bds.Left) / 2 + Bds.Left
                        If Diagram.AFTSnaptoGrid Then
                            dx = dx - (dx Mod Diagram.GridCellSize.Width)
                        End If
                        ' Both branches end with the icon center on the midpoint. The sign of the
                        ' offset is handled by choosing to add or subtract.
                        If dx > moveShape.Image.Left Then
                            dx = dx - moveShape.Image.Center.X
                            doMove(Diagram, moveShape, New PointF(moveShape.Location.X + dx, moveShape.Location.Y))
                        Else
                            dx = moveShape.Image.Center.X - dx
                            doMove(Diagram, moveShape, New PointF(moveShape.Location.X - dx, moveShape.Location.Y))
                        End If

                    Case AlignObjectsEnum.Lefts
                        dx = moveShape.Image.Center.X - Bds.Left
                        doMove(Diagram, moveShape, New PointF(moveShape.Location.X - dx, moveShape.Location.Y))
                    Case AlignObjectsEnum.Middles 'OK
                        ' The vertical midline is snapped with the cell width, so both axes round
                        ' to the same step.
                        dy = (Bds.bottom - Bds.Top) / 2 + Bds.Top
                        If Diagram.AFTSnaptoGrid Then
                            dy = dy - (dy Mod Diagram.GridCellSize.Width)
                        End If
                        If dy > moveShape.Image.Center.Y Then
                            dy = dy - moveShape.Image.Center.Y
                            doMove(Diagram, moveShape, New PointF(moveShape.Location.X, moveShape.Location.Y + dy))
                        Else
                            dy = moveShape.Image.Center.Y - dy
                            doMove(Diagram, moveShape, New PointF(moveShape.Location.X, moveShape.Location.Y - dy))
                        End If

                    Case AlignObjectsEnum.Rights
                        ' A positive dx moves the junction right until its icon center reaches the
                        ' right edge of the box.
                        dx = Bds.Right - moveShape.Image.Center.X
                        doMove(Diagram, moveShape, New PointF(moveShape.Location.X + dx, moveShape.Location.Y))

                    Case AlignObjectsEnum.Tops
                        ' The junction moves up by the distance from its icon center to the top of
                        ' the box.
                        dy = moveShape.Image.Center.Y - Bds.Top
                        doMove(Diagram, moveShape, New PointF(moveShape.Location.X, moveShape.Location.Y - dy))

                End Select
            Next
        End If

        ' Pipe positions are set from RealLink's left and top edges, so each case moves the link
        ' rectangle's edge or center onto the target.
        If Objs = objtypesEnum.objtypeBoth Or Objs = objtypesEnum.objtypePipe Then
            Dim pipeShape As AFTView_Pipe
            For Each pipeShape In Diagram.AFTListPipesSelected
                ' Only pipes with no junction at either end are moved. Connected pipes are left
                ' alone and follow their junctions instead.
                If pipeShape.AFTPipe.UpstreamJctIndex > 0 Or pipeShape.AFTPipe.DownstreamJctIndex > 0 Then
                    Continue For
                End If

                Select Case align
                    Case AlignObjectsEnum.Bottoms
                        ' For example, with Bds.bottom = 300, Top = 200 and Height = 40, p2 = 60,
                        ' so the new top of 260 puts the bottom edge at 300.
                        p2 = Bds.bottom - pipeShape.RealLink.Top - pipeShape.RealLink.Height
                        doMove(Diagram, pipeShape, New PointF(pipeShape.RealLink.Left, pipeShape.RealLink.Top + p2))

                    Case AlignObjectsEnum.Centers 'OK
                        ' The midpoint takes its right edge from the pipe-only bounds and its left
                        ' edge from Bds. The two match when only pipes are being aligned.
                        p1 = (Diagram.AFTBoundsSelectedPipes.Right - Bds.Left) / 2 + Bds.Left
                        If Diagram.AFTSnaptoGrid Then
                            p1 = p1 - (p1 Mod Diagram.GridCellSize.Width)
                        End If
                        ' The pipe's left edge is set to half its width before the midpoint, which
                        ' centers the pipe on that midpoint.
                        doMove(Diagram, pipeShape, New PointF(p1 - (pipeShape.RealLink.Width) / 2, pipeShape.RealLink.Top))

                    Case AlignObjectsEnum.Lefts
                        ' p1 is the distance from the pipe's left edge to the box's left edge, so
                        ' subtracting it puts the left edges together.
                        p1 = pipeShape.RealLink.Left - Bds.Left
                        doMove(Diagram, pipeShape, New PointF(pipeShape.RealLink.Left - p1, pipeShape.RealLink.Top))

                    Case AlignObjectsEnum.Middles 'OK
                        ' As with Centers, the midline mixes the pipe-only bottom with Bds.Top and
                        ' is snapped using the cell width.
                        p2 = (Diagram.AFTBoundsSelectedPipes.bottom - Bds.Top) / 2 + Bds.Top
                        If Diagram.AFTSnaptoGrid Then
                            p2 = p2 - (p2 Mod Diagram.GridCellSize.Width)
                        End If
                        doMove(Diagram, pipeShape, New PointF(pipeShape.RealLink.Left, p2 - (pipeShape.RealLink.Height) / 2))

                    Case AlignObjectsEnum.Rights
                        ' The pipe's right edge is brought to Bds.Right by shifting it by the gap
                        ' between the two.
                        p1 = Bds.Right - pipeShape.RealLink.Left - pipeShape.RealLink.Width
                        doMove(Diagram, pipeShape, New PointF(pipeShape.RealLink.Left + p1, pipeShape.RealLink.Top))

                    Case AlignObjectsEnum.Tops
                        ' Subtracting the gap between the top edges puts the pipe's top on
                        ' Bds.Top.
                        p2 = pipeShape.RealLink.Top - Bds.Top
                        doMove(Diagram, pipeShape, New PointF(pipeShape.RealLink.Left, pipeShape.RealLink.Top - p2))
                End Select

            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns 1-based pipe indices in PipeArray, with element 0 unused and NumPipes giving the
    ''' count. The filtered cases allocate room for every pipe, fill it, and then shrink to the
    ''' count. An empty result leaves PipeArray as Nothing.
    ''' </summary>
    Friend Sub FillPipeArray(ByRef TypeFlag As ObjSelectEnum, ByRef PipeArray() As Integer,
      ByRef NumPipes As Integer, Optional ByRef SortByTag As Boolean = False,
      Optional ByRef PipeVal As Object = -1)

        Dim WorkingPipeArray() As Integer
        Dim i As Integer, j As Integer, k As Integer
        Dim GroupIndex As Integer

        'This procedure fills and returns PipeArray with index numbers
        'of all pipes that fit the requirements of TypeFlag.
        '   TypeFlag =  0 returns all pipes
        '               1 returns selected pipes
        '               2 returns pipes on the workspace
        '               3 returns pipes on the visual report
        '               4 returns pipes that should be optimized
        '               5 returns pipes of specific kbase type (PipeComponent Type property)
        '               6 returns pipes of specific SPDrawing ID
        '               7 returns all pipes of type KbaseComponentType= PipeVal to end.

        'SortByTag tells whether or not to sort the Array by Pipe tag
        'PipeVal is either the value of KbaseComponentType or SPDrawingID (if needed)

        'initialize array
        NumPipes = 0
        ' With no pipes the procedure exits at once, with NumPipes = 0 and the caller's PipeArray
        ' left untouched rather than set to Nothing.
        If MaxPipeIndex = 0 Then Exit Sub

        Select Case TypeFlag
            Case ObjSelectEnum.ObjSelectAll
                'use all pipes

                NumPipes = MaxPipeIndex
                If NumPipes > 0 Then
                    ReDim PipeArray(NumPipes)
                    For i = 1 To NumPipes
                        PipeArray(i) = i
                    Next
                Else
                    PipeArray = Nothing
                End If

            ' Indices come from the selection object in its own order, so this case returns them
            ' unsorted unless SortByTag is set.
            Case ObjSelectEnum.ObjSelectWorkspaceSelected
                NumPipes = SelectedObjs.NumSelectedPipes
                If NumPipes > 0 Then
                    ReDim PipeArray(NumPipes)
                    For k = 1 To NumPipes
                        PipeArray(k) = SelectedObjs.GetSelectedPipe(k)
                    Next
                Else
                    PipeArray = Nothing
                End If

            Case ObjSelectEnum.ObjSelectWorkspaceVisible
                'use visible workspace pipes
                j = 0
                If MaxPipeIndex > 0 Then
                    ' The array is sized for the worst case, where every pipe passes. ReDim
                    ' Preserve then trims it, for example to 4 slots after index 0 when 4 of 10
                    ' pipes are visible.
                    ReDim PipeArray(MaxPipeIndex)
                    For i = 1 To MaxPipeIndex
                        If PipeObj(i).ShowOnWorkspace > 0 Then
                            j += 1
                            PipeArray(j) = i
                        End If
                    Next
                Else
                    PipeArray = Nothing
                End If
                NumPipes = j
                If NumPipes > 0 Then
                    ReDim Preserve PipeArray(NumPipes)
                Else
                    PipeArray = Nothing
                End If

            Case ObjSelectEnum.ObjSelectVisualReportVisible
                'use visible visual report pipes
                j = 0
                If MaxPipeIndex > 0 Then
                    ReDim PipeArray(MaxPipeIndex)
                    For i = 1 To MaxPipeIndex
                        If PipeObj(i).ShowOnVR > 0 Then
                            j += 1
                            PipeArray(j) = i
                        End If
                    Next
                Else
                    PipeArray = Nothing
                End If
                NumPipes = j
                If NumPipes > 0 Then
                    ReDim Preserve PipeArray(NumPipes)
                Else
                    PipeArray = Nothing
                End If

            Case ObjSelectEnum.ObjSelectCost
                'use pipes that should be optimized
                j = 0
                If MaxPipeIndex > 0 Then
                    ReDim PipeArray(MaxPipeIndex)
                    For i = 1 To MaxPipeIndex
                        If PipeObj(i).OptimizeFlag > 0 Then
                            j += 1
                            PipeArray(j) = i
                        End If
                    Next
                Else
                    PipeArray = Nothing
                End If
                NumPipes = j
                If NumPipes > 0 Then
                    ReDim Preserve PipeArray(NumPipes)
                Else
                    PipeArray = Nothing
                End If

            ' ObjSelectKbase keeps exact matches. ObjSelectKbaseRange keeps every type greater
            ' than or equal to PipeVal.
            Case ObjSelectEnum.ObjSelectKbase, ObjSelectEnum.ObjSelectKbaseRange
                'use specific or higher kbase value
                j = 0
                If MaxPipeIndex > 0 Then
                    ReDim PipeArray(MaxPipeIndex)
                    For i = 1 To MaxPipeIndex
                        ' PipeVal is an Object, so these comparisons are resolved at run time
                        ' against whatever type the caller passed. The default of -1 with the
                        ' range flag would match every non-negative type.
                        If (PipeObj(i).KbaseComponentType = PipeVal And TypeFlag = ObjSelectEnum.ObjSelectKbase) Or
                           (PipeObj(i).KbaseComponentType >= PipeVal And TypeFlag = ObjSelectEnum.ObjSelectKbaseRange) Then
                            j += 1
                            PipeArray(j) = i
                        End If
                    Next
                Else
                    PipeArray = Nothing
                End If
                NumPipes = j
                If NumPipes > 0 Then
                    ReDim Preserve PipeArray(NumPipes)
                Else
                    PipeArray = Nothing
                End If

            Case ObjSelectEnum.ObjSelectSPDrawing
                'use pipes of specified dwg ID
                j = 0
                If MaxPipeIndex > 0 Then
                    ReDim PipeArray(MaxPipeIndex)
                    For i = 1 To MaxPipeIndex
                        ' The drawing ID is compared with PipeVal, so the caller must supply the
                        ' ID for this case.
                        If PipeObj(i).SPDrawingID = PipeVal Then
                            j += 1
                            PipeArray(j) = i
                        End If
                    Next
                Else
                    PipeArray = Nothing
                End If
                NumPipes = j
                If NumPipes > 0 Then
                    ReDim Preserve PipeArray(NumPipes)
                Else
                    PipeArray = Nothing
                End If

            Case ObjSelectEnum.ObjSelectGroup
                ' Here PipeVal is treated as a group name and looked up among the general groups.
                ' An index of 0 means no group has that name.
                GroupIndex = WkspGroups.GetGroupNameIndex(ToSTR(PipeVal), Group_Cls.grouptypeEnum.grouptypeGeneral)
                If GroupIndex = 0 Then
                    PipeArray = Nothing
                    Exit Sub
                End If
                ' Indices are copied from the group in the group's own order.
                With WkspGroups(GroupIndex)
                    NumPipes = .NumPipes
                    If NumPipes = 0 Then
                        PipeArray = Nothing
                        Exit Sub
                    End If
                    ReDim PipeArray(NumPipes)
                    For k = 1 To .NumPipes
                        PipeArray(k) = .PipeIndex(k)
                    Next
                End With

        End Select

        ' Sorting needs at least two entries. A sort of one element is skipped.
        If SortByTag And NumPipes > 1 Then
            'sort by pipe tag

            'first put all pipe tags in array
            ReDim WorkingPipeArray(NumPipes)
            For k = 1 To NumPipes
                ' A parallel array of pipe Numbers is built, and the sort reorders PipeArray in
                ' step with those Numbers.
                WorkingPipeArray(k) = PipeObj(PipeArray(k)).Number
            Next

            'now sort
            CommonSort.Sort_Integer_Array_With_IntegerData(WorkingPipeArray, PipeArray, NumPipes, False)
        End If

    End Sub

End Module
