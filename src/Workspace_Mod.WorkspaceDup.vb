' Duplicates the current selection of junctions, pipes and annotations, placing the copies beside
' the selection at a grid-aligned offset. WorkspaceDup first checks capacity, then computes one
' shift that it applies to junction centres, pipe points and annotation lines alike. It copies in
' a fixed order (junctions, then pipes, then annotations) and appends each copy's BuildData text
' to FORMWorkspace.UndoString under a count header. Afterwards ConnectObjAfterDup receives the
' original numbers and the slot before the first copy, which works because copies occupy the slots
' directly after the old MaxJctIndex and MaxPipeIndex. WorkspaceMenuState enables or disables view
' toolbar items depending on whether the workspace window is minimized.
Imports DevExpress.XtraEditors
Imports Northwoods.Go
Imports System.Drawing.Printing
Imports System.Web.UI
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraBars.Alerter

Partial Module Workspace_Mod

    ''' <summary>
    ''' DupIncrement, when nonzero, numbers each copy from its original's number plus the increment;
    ''' when zero, numbers come from FindAvailJctNum(-1) or FindAvailPipeNum(-1). DupSpecial records
    ''' each copy's source number, and CopyLayerStyle is stored only when DupSpecial is set.
    ''' DupFailed is set True on a limit failure or a trapped error and is never reset to False
    ''' here.
    ''' </summary>
    Public Sub WorkspaceDup(Diagram As AFTDiagram, Optional ByRef DupSpecial As Boolean = False, Optional ByRef DupIncrement As Integer = 0, Optional ByRef DupFailed As Boolean = False, Optional CopyLayerStyle As Boolean = True)
        Dim oldJctNums() As Integer
        Dim oldPipeNums() As Integer
        Dim createResult As Integer
        ' Both maps are cleared on every call, so after a special duplicate they hold only this
        ' call's new-number to source-number pairs.
        Workspace_Layers_Module.DuplicateSpecialPipes_SourceTagsByNewTags.Clear()
        Workspace_Layers_Module.DuplicateSpecialJcts_SourceTagsByNewTags.Clear()
        Dim pipeIdx, jctIdx, idx As Integer
        Dim msg As String
        Dim gapSize As Single
        Dim newNum, dupVertResult, cfg As Integer
        Dim dataSetName As String
        Dim newAnnot As Annotation
        ' Maps each original junction number to its copy's new number and is read at the end to
        ' repoint pump takeoff references.
        Dim newJctNumsByOld As New Dictionary(Of Integer, Integer)

        ' Errors are routed to L0 only in EXE mode; otherwise a runtime error propagates out of
        ' this sub.
        If GlobalDeclarations.EXE_Mode Then On Error GoTo L0

        Dim boundsAll As RectangleF
        Dim selBounds As Workspace_Mod.AFTBounds
        Dim availRect As RectangleF
        Dim shiftX, shiftY As Single
        Dim centerPt As PointF

        ' Both limits are checked before anything changes, so a failure leaves the workspace
        ' untouched. Example: MaxJctIndex 495 with 10 selected junctions and a maximum of 500
        ' gives 505 > 500, so the sub exits with DupFailed True.
        If GlobalDeclarations.SelectedObjs.NumSelectedJcts() + GlobalDeclarations.MaxJctIndex > GlobalDeclarations.MaxAllowedJcts Then
            msg = "This duplication cannot be performed because it will result in more than the maximum allowed junctions on the Workspace (Max = " & CommonStrings.ToSTR(GlobalDeclarations.MaxAllowedJcts) & ")."
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            DupFailed = True
            Exit Sub
        End If
        If GlobalDeclarations.SelectedObjs.NumSelectedPipes() + GlobalDeclarations.MaxPipeIndex > GlobalDeclarations.MaxAllowedPipes Then
            msg = "This duplication cannot be performed because it will result in more than the maximum allowed pipes on the Workspace (Max = " & CommonStrings.ToSTR(GlobalDeclarations.MaxAllowedPipes) & ")."
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            DupFailed = True
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Graphics.ClearOutputWindows(False, True, False, False, False)
        GlobalDeclarations.SuppressClearOutput = True
        gapSize = 32.0F
        ' UndoString is rebuilt from scratch: a junction count line, one BuildData line per
        ' junction copy, then the pipe and annotation sections.
        GlobalDeclarations.FORMWorkspace.UndoString = "NumberOfJunctions=" & CommonStrings.ToSTR(GlobalDeclarations.SelectedObjs.NumSelectedJcts()) & vbCrLf

        ' Bounds are recomputed first so the selection and overall bounds reflect the current
        ' layout before the free area is looked up.
        Diagram.AFTBoundsCompute(True)
        boundsAll = Diagram.AFTBoundsAll
        selBounds = Diagram.AFTBoundsSelectedAll
        availRect = Diagram.AFTGetAvailableRectangle(selBounds, New PointF(selBounds.Right, selBounds.bottom))
        ' The shift is the offset from the selection's top-left corner to the top-left corner of
        ' the free rectangle.
        shiftX = availRect.X - selBounds.Left
        shiftY = availRect.Y - selBounds.Top

        Dim snapped As PointF
        ' In isometric mode the shift is snapped by the grid. Otherwise each component is rounded
        ' up to the next multiple of the grid cell width; both axes use Width. Example: shift 100
        ' with width 32 gives 100 Mod 32 = 4, so (100 \ 32 + 1) * 32 = 128.
        If ComponentData.WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Isometric Then
            snapped = Diagram.Grid.SnapPoint(New PointF(availRect.X - selBounds.Left, availRect.Y - selBounds.Top), Nothing, Diagram)
            shiftX = snapped.X
            shiftY = snapped.Y
        Else
            If shiftX Mod Diagram.GridCellSize.Width <> 0 Then
                shiftX = (CLng(shiftX) \ CLng(Diagram.GridCellSize.Width) + 1) * Diagram.GridCellSize.Width
            End If
            If shiftY Mod Diagram.GridCellSize.Width <> 0 Then
                shiftY = (CLng(shiftY) \ CLng(Diagram.GridCellSize.Width) + 1) * Diagram.GridCellSize.Width
            End If
        End If

        ' Only the diagram selection is cleared; the loops below still read the original selection
        ' through SelectedObjs.
        GlobalDeclarations.FORMWorkspace.DiagramWS.Selection.Clear()

        Dim newCenter As PointF
        Dim scenarioFlags() As Boolean
        If GlobalDeclarations.SelectedObjs.NumSelectedJcts() > 0 Then
            ' Indexed by the copy's new slot and holding the original's number; slots below the
            ' first copy stay 0.
            ReDim oldJctNums(GlobalDeclarations.MaxJctIndex + GlobalDeclarations.SelectedObjs.NumSelectedJcts())
            For idx = 1 To GlobalDeclarations.SelectedObjs.NumSelectedJcts()
                jctIdx = GlobalDeclarations.SelectedObjs.GetSelectedJct(idx)
                ' The slot is advanced before creation so each copy lands directly after the
                ' previous highest junction.
                GlobalDeclarations.MaxJctIndex += 1
                If DupIncrement <> 0 Then
                    ' Example: original 10 with increment 100 asks FindAvailJctNum for 110 and
                    ' uses whatever number it returns.
                    newNum = GlobalDeclarations.JctObj(jctIdx).Number + DupIncrement
                    newNum = FindAvailJctNum(newNum)
                Else
                    newNum = FindAvailJctNum(-1)
                End If
                ComponentData.CreateJctObject("", GlobalDeclarations.MaxJctIndex, (GlobalDeclarations.JctObj(jctIdx).JctType), False, createResult)
                ' JctIndex and Locked are assigned after CopyMeFrom so the values carried over
                ' from the original do not remain on the copy.
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).CopyMeFrom(GlobalDeclarations.JctObj(jctIdx), 3)
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).JctIndex = GlobalDeclarations.MaxJctIndex
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).Locked = False
                oldJctNums(GlobalDeclarations.MaxJctIndex) = GlobalDeclarations.JctObj(jctIdx).Number
                ' Number still refers to the original here; the copy's own number changes only at
                ' UpdateTagOnly below.
                newJctNumsByOld.Add(GlobalDeclarations.JctObj(jctIdx).Number, newNum)
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).UpdateTagOnly(newNum)
                ComponentData.SetRawDataReferences(GlobalDeclarations.MaxJctIndex)
                ' With more than one scenario, a junction that has raw data or is a pump is
                ' registered in the current scenario and its raw data references are moved to the
                ' "None" data set under the copy's new number.
                If (Not CommonStrings.EmptyString(GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).RawDataFileName) Or GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).JctType = JunctionTypeEnum.PUMP) And ComponentData.ScenarioMgr.NumScenarios > 1 Then
                    ' A fresh all-False flag array sized to the parent junction count is passed
                    ' for the new junction.
                    ReDim scenarioFlags(ComponentData.ScenarioMgr.NumParentJcts)
                    With ComponentData.ScenarioMgr
                        .Scenario(.CurrentNumber).UpdateScenarioJct(GlobalDeclarations.MaxJctIndex, scenarioFlags, False)
                    End With
                    dataSetName = "None"
                    If GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).JctType = JunctionTypeEnum.PUMP Then
                        With GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).JPump
                            ' Each pump configuration that names a raw data file has its reference
                            ' moved separately.
                            For cfg = 1 To .NumConfigs
                                If Not CommonStrings.EmptyString(.PumpConfig(cfg).RawDataFileName) Then
                                    ComponentData.RawDataManager.ChangeRawDataRefsOnDataSetChange(GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).Number, 1, dataSetName, .PumpConfig(cfg).RawDataFileName)
                                End If
                            Next cfg
                        End With
                    Else
                        ComponentData.RawDataManager.ChangeRawDataRefsOnDataSetChange(GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).Number, 1, dataSetName, GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).RawDataFileName)
                    End If
                End If
                LoadAndSetupJctIcon(GlobalDeclarations.MaxJctIndex, Diagram, False, 0, 0, False)
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).UpdateJctLabel(True)
                SetupObjectLabel(GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).GoJunction)
                ' Selection moves from the original to the copy so that after the loop only copies
                ' are selected.
                GlobalDeclarations.JctObj(jctIdx).Selected = False
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).Selected = True
                Diagram.Selection.Add(GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).GoJunction.Image)
                newCenter = New PointF(0, 0)
                ' Example: original centre (200, 150) with shift (128, 0) puts the copy at (328,
                ' 150).
                newCenter.X = GlobalDeclarations.JctObj(jctIdx).CenterX + shiftX
                newCenter.Y = GlobalDeclarations.JctObj(jctIdx).CenterY + shiftY
                GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).GoJunction.Center = newCenter
                If DupSpecial Then
                    ' The copy remembers its source, and the layers map gets newNum to original
                    ' number; for ordinary duplicates the source number is reset to 0.
                    GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).SourceJctNumber = GlobalDeclarations.JctObj(jctIdx).Number
                    Workspace_Layers_Module.DuplicateSpecialJcts_SourceTagsByNewTags.Add(newNum, GlobalDeclarations.JctObj(jctIdx).Number)
                Else
                    GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).SourceJctNumber = 0
                End If
                ' The copy is placed in the same workspace groups as its original.
                ComponentData.WkspGroups.DuplicateObject(ComponentData.objtypesEnum.objtypeJct, GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).Number, GlobalDeclarations.JctObj(jctIdx).Number)
                GlobalDeclarations.FORMWorkspace.UndoString = GlobalDeclarations.FORMWorkspace.UndoString + GlobalDeclarations.JctObj(GlobalDeclarations.MaxJctIndex).BuildData(False, False) + vbCrLf
            Next idx
        End If

        GlobalDeclarations.FORMWorkspace.UndoString = GlobalDeclarations.FORMWorkspace.UndoString & "NumberOfPipes=" & CommonStrings.ToSTR(GlobalDeclarations.SelectedObjs.NumSelectedPipes()) & vbCrLf

        Dim points() As PointF
        Dim ptIdx As Integer
        If GlobalDeclarations.SelectedObjs.NumSelectedPipes() > 0 Then
            ' Same layout as oldJctNums: indexed by the copy's pipe slot, holding the original
            ' pipe's number.
            ReDim oldPipeNums(GlobalDeclarations.MaxPipeIndex + GlobalDeclarations.SelectedObjs.NumSelectedPipes())
            For idx = 1 To GlobalDeclarations.SelectedObjs.NumSelectedPipes()
                pipeIdx = GlobalDeclarations.SelectedObjs.GetSelectedPipe(idx)
                GlobalDeclarations.MaxPipeIndex += 1
                If DupIncrement <> 0 Then
                    newNum = GlobalDeclarations.PipeObj(pipeIdx).Number + DupIncrement
                    newNum = FindAvailPipeNum(newNum)
                Else
                    newNum = FindAvailPipeNum(-1)
                End If
                ' Unlike junctions, the pipe array is grown here directly before the new pipe
                ' object is stored in the new slot.
                ReDim Preserve GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex)
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex) = New Pipe_Cls()
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).PipeIndex = GlobalDeclarations.MaxPipeIndex
                ' PipeIndex is set both before and after CopyMeFrom, so the final value is always
                ' the new slot.
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).ScenarioName = ComponentData.ScenarioMgr.CurrentPathName
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).CopyMeFrom(GlobalDeclarations.PipeObj(pipeIdx), 3)
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).PipeIndex = GlobalDeclarations.MaxPipeIndex
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).Locked = False
                oldPipeNums(GlobalDeclarations.MaxPipeIndex) = GlobalDeclarations.PipeObj(pipeIdx).Number
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).UpdateTagOnly(newNum)
                ' The copy's link points read next are moved by the same shift as the junctions,
                ' keeping the pipe geometry aligned with the copied junctions.
                dupVertResult = CInt(DuplicatePipeVertices(GlobalDeclarations.MaxPipeIndex, True))
                ReDim points(GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe.RealLink.PointsCount - 1)
                For ptIdx = 0 To GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe.RealLink.PointsCount - 1
                    points(ptIdx) = GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe.RealLink.GetPoint(ptIdx)
                    points(ptIdx).X = points(ptIdx).X + shiftX
                    points(ptIdx).Y = points(ptIdx).Y + shiftY
                Next ptIdx
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe.RealLink.SetPoints(points)
                ' The link is added to the diagram document and then given a back-reference to its
                ' pipe object.
                Diagram.Document.Add(GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe)
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe.AFTPipe = GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex)
                GlobalDeclarations.PipeObj(pipeIdx).Selected = False
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).Selected = True
                Diagram.Selection.Add(GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe)
                GlobalDeclarations.FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe)
                GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).UpdateLabel(True)
                ' Special duplicates record the source pipe and the new-to-source pair; ordinary
                ' ones clear the source number.
                If DupSpecial Then
                    GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).SourcePipeNumber = GlobalDeclarations.PipeObj(pipeIdx).Number
                    Workspace_Layers_Module.DuplicateSpecialPipes_SourceTagsByNewTags.Add(newNum, GlobalDeclarations.PipeObj(pipeIdx).Number)
                Else
                    GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).SourcePipeNumber = 0
                End If
                ComponentData.WkspGroups.DuplicateObject(ComponentData.objtypesEnum.objtypePipe, GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).Number, GlobalDeclarations.PipeObj(pipeIdx).Number)
                GlobalDeclarations.FORMWorkspace.UndoString = GlobalDeclarations.FORMWorkspace.UndoString & GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).BuildData(False) & vbCrLf
            Next idx
        End If

        GlobalDeclarations.FORMWorkspace.UndoString = GlobalDeclarations.FORMWorkspace.UndoString & "NumberOfAnnotations=" & CommonStrings.ToSTR(GlobalDeclarations.SelectedObjs.NumSelectedAnnotations()) & vbCrLf

        Dim linePt As PointF
        If GlobalDeclarations.SelectedObjs.NumSelectedAnnotations() > 0 Then
            For idx = 1 To GlobalDeclarations.SelectedObjs.NumSelectedAnnotations()
                ' Each annotation copy is created through the manager, then filled from the
                ' selected original by CopyMeFrom.
                newAnnot = ComponentData.AnnotationMgr.CreateNew(New AFTView_Annotation())
                ComponentData.AnnotationMgr(GlobalDeclarations.SelectedObjs.GetSelectedAnnotation(idx)).Selected = False
                With newAnnot
                    .CopyMeFrom(ComponentData.AnnotationMgr(GlobalDeclarations.SelectedObjs.GetSelectedAnnotation(idx)))
                    .Selected = True
                    ' The leader line and the annotation are both added to the document, and the
                    ' line's two endpoints and the annotation's left and top are each moved by the
                    ' shift.
                    Diagram.Document.Add(newAnnot.GoAnnotation.Line)
                    Diagram.Document.Add(newAnnot.GoAnnotation)
                    Diagram.Selection.Add(newAnnot.GoAnnotation)
                    linePt = newAnnot.GoAnnotation.Line.GetPoint(0)
                    newAnnot.GoAnnotation.Line.SetPoint(0, New PointF(linePt.X + shiftX, linePt.Y + shiftY))
                    linePt = newAnnot.GoAnnotation.Line.GetPoint(1)
                    newAnnot.GoAnnotation.Line.SetPoint(1, New PointF(linePt.X + shiftX, linePt.Y + shiftY))
                    newAnnot.GoAnnotation.Left = newAnnot.GoAnnotation.Left + shiftX
                    newAnnot.GoAnnotation.Top = newAnnot.GoAnnotation.Top + shiftY
                End With
                ' The undo text is taken from the manager's entry at index NumAnnotations rather
                ' than from newAnnot.
                GlobalDeclarations.FORMWorkspace.UndoString = GlobalDeclarations.FORMWorkspace.UndoString & ComponentData.AnnotationMgr(ComponentData.AnnotationMgr.NumAnnotations).BuildData() & vbCrLf
            Next idx
        End If

        ' Called once all copies are in Diagram.Selection, before the selection bounds are read
        ' again.
        GlobalDeclarations.FORMWorkspace.SelectionArraysUpdate(Diagram, 0)
        centerPt = New PointF(0, 0)
        centerPt.X = boundsAll.Right + 32.0F + (Diagram.AFTBoundsSelectedAll.Right - Diagram.AFTBoundsSelectedAll.Left) / 2.0F
        centerPt.Y = (Diagram.AFTBoundsSelectedAll.bottom - Diagram.AFTBoundsSelectedAll.Top) / 2.0F

        ' The second and fourth arguments are the slot before the first copy. Example: MaxJctIndex
        ' was 40, 5 junctions copied, now 45, so 45 − 5 = 40.
        ConnectObjAfterDup(oldJctNums, GlobalDeclarations.MaxJctIndex - GlobalDeclarations.SelectedObjs.NumSelectedJcts(), oldPipeNums, GlobalDeclarations.MaxPipeIndex - GlobalDeclarations.SelectedObjs.NumSelectedPipes(), DupSpecial)

        ' Updates the menus and toolbar and marks the last edit as a duplicate, the edit that the
        ' UndoString built above describes.
        SetMenuAndToolbar(ComponentData.objtypesEnum.objtypeBoth, 0, 0)
        GlobalDeclarations.FORMWorkspace.UndoFlag = GlobalDeclarations.editEnum.EditDuplicate
        If GlobalDeclarations.FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            ComponentData.AutoConnectAll(True, False)
        End If

        ' Points category 2 pump takeoff references at the copies of the referenced junctions. A
        ' referenced junction that was not selected has no key in newJctNumsByOld, and the
        ' reference keeps pointing at the original junction, as a paste leaves it.
        For idx = GlobalDeclarations.MaxJctIndex - GlobalDeclarations.SelectedObjs.NumSelectedJcts() + 1 To GlobalDeclarations.MaxJctIndex
            If idx > 0 Then
                With GlobalDeclarations.JctObj(idx)
                    If .JctType = 17 Then
                        If .JPump.PumpCategory = 2 Then
                            If .JPump.UpstreamJctForTakeoffCalcs > 0 AndAlso newJctNumsByOld.ContainsKey(.JPump.UpstreamJctForTakeoffCalcs) Then
                                .JPump.UpstreamJctForTakeoffCalcs = newJctNumsByOld(.JPump.UpstreamJctForTakeoffCalcs)
                            End If
                            If .JPump.DownstreamJctForTakeoffCalcs > 0 AndAlso newJctNumsByOld.ContainsKey(.JPump.DownstreamJctForTakeoffCalcs) Then
                                .JPump.DownstreamJctForTakeoffCalcs = newJctNumsByOld(.JPump.DownstreamJctForTakeoffCalcs)
                            End If
                        End If
                    End If
                End With
            End If
        Next idx

        ' Change effects are raised for the model, pipes and junctions, and the model status is
        ' reset. Output clearing is re-enabled only after that.
        ComponentData.ModelChangeEffect(-1, False, False)
        SolveMod.SetModelStatus(False, False, True)
        PipeChangeEffect(0, True)
        JctChangeEffect(0, True)
        GlobalDeclarations.SuppressClearOutput = False

        ' Only ordinary duplicates relabel the menu item as "Duplicate Again".
        If Not DupSpecial Then
            GlobalDeclarations.FORMMenus.tb_Edit_Duplicate.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "D&uplicate Again", "", "", "", "", "", "")
        End If

        ' Pipe handles are shown only when the selection is exactly one pipe with no junctions or
        ' annotations.
        If GlobalDeclarations.SelectedObjs.NumSelectedPipes() = 1 And GlobalDeclarations.SelectedObjs.NumSelectedJcts() = 0 And GlobalDeclarations.SelectedObjs.NumSelectedAnnotations() = 0 Then
            ShowPipeHandles(GlobalDeclarations.SelectedObjs.GetSelectedPipe(1))
        End If

        Cursor.Current = Cursors.Default
        GlobalDeclarations.FORMWorkspace.UpdateSelectionCount(False, True)

        ' The layer-style choice is kept for later use only after a special duplicate; ordinary
        ' duplicates leave the stored value unchanged.
        If DupSpecial Then
            DuplicateSpecial_CopyLayerStyle = CopyLayerStyle
        End If

        Exit Sub

' On a trapped error the undo record is cleared and UndoFlag is set to EditNone. Copies made
' before the error stay on the workspace. Error 14 gets a message suggesting smaller selections;
' any other error shows its text indented by six spaces.
L0:
        DupFailed = True
        GlobalDeclarations.FORMWorkspace.UndoString = ""
        Cursor.Current = Cursors.Default
        If Err.Number = 14 Then
            msg = "The current operation exceeds available memory and cannot be performed."
            msg &= " You may have to perform the operation in steps with smaller selections."
        Else
            msg = "The following error occurred performing this operation:" & vbCrLf & vbCrLf
            msg = msg & "".PadLeft(6) & ErrorToString(Err.Number)
        End If
        Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        GlobalDeclarations.FORMWorkspace.UndoString = ""
        GlobalDeclarations.FORMWorkspace.UndoFlag = GlobalDeclarations.editEnum.EditNone
    End Sub

    ''' <summary>
    ''' When the workspace is not minimized, the zoom, workspace size and find items are enabled.
    ''' When minimized, only workspace size and find are disabled, and the zoom items keep their
    ''' current state.
    ''' </summary>
    Public Sub WorkspaceMenuState()
        If Not (GlobalDeclarations.FORMWorkspace.WindowState = FormWindowState.Minimized) Then
            GlobalDeclarations.FORMMenus.tb_View_ZoomNormal.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_Zoom25.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_Zoom50.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_Zoom75.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_ZoomCustom.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_ZoomFit.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_WorkspaceSize.Enabled = True
            GlobalDeclarations.FORMMenus.tb_View_Find.Enabled = True
        Else
            GlobalDeclarations.FORMMenus.tb_View_WorkspaceSize.Enabled = False
            GlobalDeclarations.FORMMenus.tb_View_Find.Enabled = False
        End If
    End Sub

End Module
