' Holds workspace-wide state and helpers for the pipe and junction model. The helpers check
' whether every object is defined, decide whether a junction can be morphed given scenario
' inheritance, write the current selection into a clipboard text block, save and restore
' selections, and color pipes by common size group. Saved selections live in two sets of lists,
' volatile and non-volatile; the pipe and junction lists are keyed by object index with the object
' number as value. SaveSelectedItems fills one set, and RestoreSavedSelectedItems rebuilds
' SelectedObjs and the diagram selection from the volatile set. RestoreNonVolatileSavedSelected
' therefore depends on an earlier SaveSelectedItems(True).
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System
Imports System.String
Imports System.Drawing
Imports System.Math
Imports System.Text
Imports CodeBase.Graphics
Imports Northwoods.Go
Imports DevExpress.XtraRichEdit
Imports Northwoods.Go.Draw
Imports DevExpress.XtraBars
Imports C1.Win.C1FlexGrid


Partial Module Workspace_Mod

    Friend DragBitmap As Bitmap
    Friend DragBitMapTop As Integer
    Friend DragBitMapLeft As Integer
    Friend IconFormXpand As Boolean
    Friend WorkspacePrePasteObject As RENVEVIAView_PrePaste
    Private dummyPref As ComponentData.WorkspaceInfo
    Friend LastCopySelectionBounds As New AFTBounds
    Friend ClipStringBounds As New AFTBounds
    Friend DisableMouseWheel As Boolean = False
    Friend LastJunctionIndex As Integer = 0
    Friend MoveCounter As Integer = 0
    Friend CloseSuppressedByAPI As Boolean = False
    Dim DoingProcessClipStr As Boolean = False
    Friend globalToolTip As New AFTTooltipHTML1
    ''' <summary>
    ''' Volatile saved selection, read and then emptied by RestoreSavedSelectedItems; pipe and
    ''' junction entries map object index to object number so a reused index can be detected on
    ''' restore.
    ''' </summary>
    Dim SavedSelectedPipes As New SortedList(Of Integer, Integer)()
    Dim SavedSelectedJcts As New SortedList(Of Integer, Integer)()
    Dim SavedSelectedAnnotations As New List(Of Integer)()
    ''' <summary>
    ''' Non-volatile copy, written only by SaveSelectedItems(True) and only read by
    ''' RestoreNonVolatileSavedSelected, so it survives restores of the volatile set.
    ''' </summary>
    Dim SavedSelectedPipesNonVolatile As New SortedList(Of Integer, Integer)()
    Dim SavedSelectedJctsNonVolatile As New SortedList(Of Integer, Integer)()
    Dim SavedSelectedAnnotationsNonVolatile As New List(Of Integer)()
    Friend JunctionImages As New RENVEVIAJunctionImages()

    Public DuplicateSpecial_CopyLayerStyle As Boolean = False
    ''' <summary>
    ''' Returns the rotation unchanged; SetRotation below does the same, so neither direction
    ''' converts the value.
    ''' </summary>
    Public Function GetRotation(ByVal rotation As Integer) As Integer
        Return rotation
    End Function
    Public Function SetRotation(ByVal rotation As Integer) As Integer
        Return rotation
    End Function
    ''' <summary>
    ''' Returns True only when the model has at least one pipe or junction and every pipe and
    ''' junction reports itself defined; with SetCheckList it also pushes the result to the
    ''' checklist, but only when it differs from the stored status.
    ''' </summary>
    Friend Function CheckAllDefined(Optional ByRef SetCheckList As Boolean = False) As Boolean
        Dim ip As Integer, jx As Integer, ObjDefined As Boolean, PrevShowObjectStatus As Boolean
        Dim tmpAllDefined As Boolean, PrevStatus As Boolean

        ' The Show Object Status toggle is switched off for the duration of the per-object checks,
        ' and its earlier state is put back afterwards.
        PrevShowObjectStatus = FORMMenus.tb_View_ShowObjectStatus.Pressed
        FORMMenus.tb_View_ShowObjectStatus.Pressed = False
        ' An empty model starts, and so ends, as False; for example 0 pipes and 0 junctions give
        ' 0, which is not > 0.
        If MaxPipeIndex + MaxJctIndex > 0 Then tmpAllDefined = True Else tmpAllDefined = False
        PrevStatus = FORMMDI(ChecklistEnum.checkListDefinePipesJcts)

        ' Every object is checked even after one fails; the loops do not exit early.
        For ip = 1 To MaxPipeIndex
            ObjDefined = PipeObj(ip).IsPipeDefined(False, False)
            If ObjDefined = False Then tmpAllDefined = False

        Next ip
        For jx = 1 To MaxJctIndex
            ObjDefined = JctObj(jx).IsJctDefined(False, False)
            If ObjDefined = False Then tmpAllDefined = False

        Next jx

        FORMMenus.tb_View_ShowObjectStatus.Pressed = PrevShowObjectStatus
        ' SetModelDefinedStatus is skipped when nothing changed, so repeated calls with an
        ' unchanged model leave the checklist alone.
        If SetCheckList Then
            If Not PrevStatus = tmpAllDefined Then
                SetModelDefinedStatus(0, tmpAllDefined)
            End If
        End If
        Return tmpAllDefined
    End Function

    ''' <summary>
    ''' Returns 1 when neither an ancestor nor a descendant scenario holds data for the junction. It
    ''' returns 2 when an ancestor has data and the current scenario has no descendants, after a
    ''' Yes/No confirmation if messages are on. It returns 0 otherwise, including when the user
    ''' answers No.
    ''' </summary>
    Friend Function CanJctBeMorphed(ByRef JctIndex As Integer, Optional ShowMessages As Boolean = True) As Integer
        If EXE_Mode Then '<ERROR-HANDLING>
            On Error Resume Next
        End If '</ERROR-HANDLING>

        Dim sl0FileName As String, Name As String, scenFileName As String, sc1 As Integer
        Dim sl0 As Integer, sl1 As Integer, sc As Integer, JctNumber As Integer
        Dim AncestorHasData As Boolean
        Dim ChildHasData As Boolean
        Dim HasDescendants As Boolean
        Dim Result As Integer = 0
        Dim ii As Integer
        Dim strType As sepTypeEnum


        ' Scenario lists are searched by junction number, not by index, because the number is what
        ' scenarios store.
        JctNumber = JctObj(JctIndex).Number
        AncestorHasData = False
        ChildHasData = False
        HasDescendants = False
        ' Parsing starts at position 1 of the current scenario's parent path, taking forward-slash
        ' separated segments one at a time.
        sl0 = 1
        strType = sepTypeEnum.septypeForwardSlash
        sl0FileName = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Parent
        GetStringData(sl0FileName, sl0, strType, Name, sl1, True)
        scenFileName = Name
        ' Walks down the parent path from its first segment, building a longer path each pass. For
        ' example, segments Base, A, B give Base, then Base + separator + A, and so on. It stops
        ' at the first ancestor holding data for this junction, or when a built path matches no
        ' scenario.
        Do While sl1 = 0 '<>0 only on error or if get to end of line and ceomp1<>""
            sc1 = ScenarioMgr.GetScenarioIndex(scenFileName)
            If sc1 = 0 Then Exit Do
            With ScenarioMgr.Scenario(sc1)
                sc = .FindObjIndexInScenarioList(objtypesEnum.objtypeJct, JctNumber, 0, False)
                If sc > -1 Then
                    AncestorHasData = True
                    Exit Do
                End If
            End With
            ' The next segment is read only after the current path has been checked, so the first
            ' segment is tested before any separator is appended.
            Call GetStringData(sl0FileName, sl0, strType, Name, sl1, True)
            scenFileName &= ScenarioMgr.ScenarioPathSeparator & Name
        Loop
        ' Descendants are found by comparing each scenario's full path against the current path;
        ' HasDescendants becomes True for the first descendant even if it holds no data.
        With ScenarioMgr
            For ii = 1 To .NumScenarios
                If .IsScenarioADescendantOf(.Scenario(ii).FullPath, .CurrentPathName) Then
                    HasDescendants = True

                    sc = .Scenario(ii).FindObjIndexInScenarioList(objtypesEnum.objtypeJct, JctNumber, 0, True)
                    If sc > -1 Then
                        ChildHasData = True
                        Exit For
                    End If
                End If
            Next ii
        End With

        Result = 0
        ' An ancestor-only case with descendants present lands in the final branch, as does any
        ' case where a child has data.
        If AncestorHasData = False And ChildHasData = False Then
            Result = 1
        ElseIf AncestorHasData And HasDescendants = False Then
            Result = 2
            If ShowMessages Then
                Dim tempStringB As New StringBuilder
                tempStringB.AppendLine("This junction has data in an ancestor scenario. If you continue with the morphing this junction will be permanently disconnected from any ancestor.")
                tempStringB.AppendLine()
                tempStringB.AppendLine("Do you want to continue with the morph?")
                Dim ret As DialogResult
                ' Button2 (No) is the default, so pressing Enter declines the morph and the result
                ' drops back to 0.
                ret = ShowMessage(tempStringB, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , , MessageBoxDefaultButton.Button2)
                If ret = DialogResult.No Then
                    Result = 0
                End If
            End If
        Else
            If ShowMessages Then ShowMessage("This junction cannot be morphed because dependent child scenarios exist.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Writes the current selection as text: a count line then one record per item, for pipes,
    ''' junctions, annotations and then referenced raw data sets. The counts are written with Str,
    ''' so three pipes give "NumberOfPipes= 3" with the leading sign space. ErrorFlag is always
    ''' returned as 0.
    ''' </summary>
    Friend Sub BuildClipString(ByRef ClipString As String, ByRef ErrorFlag As Integer)
        Dim jx As Integer, ip As Integer, ix As Integer, rx As Integer, ic As Integer, sx As Integer, Count As Integer
        Dim StringA As New StringBuilder(10000)
        Dim RawDataListString As New StringBuilder(5000)

        ' When graphics annotations are selected, the pipe and junction selections are dropped
        ' first. The two counts written below then come out as 0.
        If NumGraphAnnotationsSelected() > 0 Then ' always force clearing of pipes and jcts selections when annots are being copied/cut clipped
            SelectedObjs.ClearSelectedPipes()
            SelectedObjs.ClearSelectedJcts()
        End If

        StringA.Append("NumberOfPipes=" & Str(SelectedObjs.NumSelectedPipes) & vbCrLf)

        If SelectedObjs.NumSelectedPipes > 0 Then
            For ip = 1 To SelectedObjs.NumSelectedPipes()
                ix = SelectedObjs.GetSelectedPipe(ip)
                StringA.Append(PipeObj(ix).BuildData(False) & vbCrLf)
            Next ip
        End If

        StringA.Append("NumberOfJunctions=" & Str(SelectedObjs.NumSelectedJcts) & vbCrLf)

        If SelectedObjs.NumSelectedJcts > 0 Then
            For jx = 1 To SelectedObjs.NumSelectedJcts()
                ix = SelectedObjs.GetSelectedJct(jx)
                StringA.Append(JctObj(ix).BuildData(False, False) & vbCrLf)
            Next jx
        End If

        StringA.Append("NumberOfAnnotations=" & Str(SelectedObjs.NumSelectedAnnotations) & vbCrLf)

        If SelectedObjs.NumSelectedAnnotations > 0 Then
            For ix = 1 To SelectedObjs.NumSelectedAnnotations()
                sx = SelectedObjs.GetSelectedAnnotation(ix)
                ' GraphAnnotation items are cast so their own BuildData is used; other annotation
                ' types use the base call.
                If TypeOf AnnotationMgr.Annotation(sx) Is GraphAnnotation Then
                    StringA.Append(CType(AnnotationMgr.Annotation(sx), GraphAnnotation).BuildData & vbCrLf)
                Else
                    StringA.Append(AnnotationMgr.Annotation(sx).BuildData() & vbCrLf)
                End If
            Next ix
        End If

        Count = 0

        ' Raw data sets are collected only from selected junctions. A pump contributes one set per
        ' configuration with a file name, and any other junction type contributes its single file.
        ' A name that RawDataManager cannot resolve (index 0) is not counted.
        If SelectedObjs.NumSelectedJcts > 0 Then
            For jx = 1 To SelectedObjs.NumSelectedJcts()
                ix = SelectedObjs.GetSelectedJct(jx)
                With JctObj(ix)
                    If .JctType = JunctionType.Pump Then
                        With .JPump
                            For ic = 1 To .NumConfigs
                                If Not EmptyString(.PumpConfig(ic).RawDataFileName) Then
                                    rx = RawDataManager.GetDataSetIndex(.PumpConfig(ic).RawDataFileName)
                                    If rx > 0 Then
                                        Count += 1
                                        ' The first set is appended bare and each later one is
                                        ' prefixed with a line break, so the block has no leading
                                        ' or trailing break. A file referenced by two junctions is
                                        ' appended twice and counted twice.
                                        If Count = 1 Then
                                            RawDataListString.Append(RawDataManager.RawDataSet(rx).BuildDataSetData(True))
                                        Else
                                            RawDataListString.Append(vbCrLf & RawDataManager.RawDataSet(rx).BuildDataSetData(True))
                                        End If
                                    End If
                                End If
                            Next
                        End With
                    Else
                        If Not EmptyString(.RawDataFileName) Then
                            rx = RawDataManager.GetDataSetIndex(.RawDataFileName)
                            If rx > 0 Then
                                Count += 1
                                If Count = 1 Then
                                    RawDataListString.Append(RawDataManager.RawDataSet(rx).BuildDataSetData(True))
                                Else
                                    RawDataListString.Append(vbCrLf & RawDataManager.RawDataSet(rx).BuildDataSetData(True))
                                End If
                            End If
                        End If
                    End If
                End With
            Next jx
        End If
        'NumberOfRawDataSets goes out even if it is 0
        StringA.Append("NumberOfRawDataSets=" & Str(Count) & vbCrLf)
        ' The block is followed by one closing line break only when at least one set was written,
        ' matching the count line just before it.
        If Count > 0 Then
            StringA.Append(RawDataListString.ToString() & vbCrLf)
        End If

        ErrorFlag = 0
        ClipString = StringA.ToString
    End Sub

    Friend Sub CheckSmallAnnotations(ByRef AnnotIndex As Integer)
        Dim MinDist As Single = MinPipeLength() * 2

    End Sub
    ''' <summary>
    ''' Empties only the volatile lists; the non-volatile copy is kept.
    ''' </summary>
    Friend Sub ClearAllSavedSelectedItems()
        SavedSelectedPipes.Clear()
        SavedSelectedJcts.Clear()
        SavedSelectedAnnotations.Clear()
    End Sub
    ''' <summary>
    ''' Looks only at the volatile lists, so a non-volatile save alone reports False.
    ''' </summary>
    Friend Function IsThereSavedSelections() As Boolean
        If SavedSelectedPipes.Count + SavedSelectedJcts.Count + SavedSelectedAnnotations.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Restores with swapping. The selection current at the time of the call becomes the new saved
    ''' selection, so repeated calls alternate between two selections.
    ''' </summary>
    Friend Sub ReloadPreviousSelection()
        RestoreSavedSelectedItems(True)

    End Sub
    ''' <summary>
    ''' Overwrites the volatile lists with the non-volatile copy and restores without swapping. Any
    ''' exception, such as a duplicate key on Add, ends the routine without a message.
    ''' </summary>
    Friend Sub RestoreNonVolatileSavedSelected()
        Dim dicEntry As KeyValuePair(Of Integer, Integer)
        Try
            SavedSelectedPipes.Clear()
            For Each dicEntry In SavedSelectedPipesNonVolatile
                SavedSelectedPipes.Add(dicEntry.Key, dicEntry.Value)
            Next
            SavedSelectedJcts.Clear()
            For Each dicEntry In SavedSelectedJctsNonVolatile
                SavedSelectedJcts.Add(dicEntry.Key, dicEntry.Value)
            Next
            SavedSelectedAnnotations.Clear()
            For Each idx As Integer In SavedSelectedAnnotationsNonVolatile
                SavedSelectedAnnotations.Add(idx)
            Next
            RestoreSavedSelectedItems(False)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Replaces the current selection with the volatile saved one and syncs the object flags,
    ''' SelectedObjs, the diagram selection and the selection count. With SwapSettings, the
    ''' selection it replaces is captured first and stored as the next saved selection. Does nothing
    ''' when nothing is saved.
    ''' </summary>
    Friend Sub RestoreSavedSelectedItems(Optional ByRef SwapSettings As Boolean = False)

        Dim sip As New List(Of Integer)
        Dim sjp As New List(Of Integer)
        Dim sap As New List(Of Integer)
        Dim ip As Integer, jx As Integer, count As Integer, rx As Integer, ix As Integer

        If EXE_Mode Then '<ERROR-HANDLING>
            On Error Resume Next
        End If '</ERROR-HANDLING>

        ' Returning here leaves the current selection and the diagram untouched.
        If SavedSelectedPipes.Count + SavedSelectedJcts.Count + SavedSelectedAnnotations.Count = 0 Then Return


        'Clear existing selection
        For ip = 1 To SelectedObjs.NumSelectedPipes()
            ' The Selected flags are cleared on the objects themselves before SelectedObjs is
            ' rebuilt; otherwise objects dropped from the selection would keep their flag.
            PipeObj(SelectedObjs.GetSelectedPipe(ip)).Selected = False
        Next ip
        For jx = 1 To SelectedObjs.NumSelectedJcts
            JctObj(SelectedObjs.GetSelectedJct(jx)).Selected = False
        Next jx
        With AnnotationMgr
            For ix = 1 To SelectedObjs.NumSelectedAnnotations
                .Annotation(SelectedObjs.GetSelectedAnnotation(ix)).Selected = False
            Next ix
        End With

        ' The capture must happen before SelectedObjs is cleared below, since it reads the indices
        ' from SelectedObjs.
        If SwapSettings Then
            If SelectedObjs.AnySelected Then
                count = SelectedObjs.NumSelectedPipes()
                For ip = 1 To count
                    sip.Add(SelectedObjs.GetSelectedPipe(ip))
                Next ip

                count = SelectedObjs.NumSelectedJcts
                For jx = 1 To count
                    sjp.Add(SelectedObjs.GetSelectedJct(jx))
                Next jx

                count = SelectedObjs.NumSelectedAnnotations
                For rx = 1 To count
                    sap.Add(SelectedObjs.GetSelectedAnnotation(rx))
                Next rx
            End If
        End If

        SelectedObjs.ClearSelectedPipes()

        Dim iz As Integer
        ' Indices outside 1..MaxPipeIndex are skipped, so entries for pipes removed since saving
        ' are ignored.
        For ix = 0 To SavedSelectedPipes.Count - 1
            If (SavedSelectedPipes.Keys(ix) > 0) And
                    (SavedSelectedPipes.Keys(ix) <= MaxPipeIndex) Then
                ' When the pipe at the saved index now has a different number, the entry is
                ' replaced with the current number. Removing and re-adding the same key puts it
                ' back at the same sorted position ix, so the loop index stays valid. The pipe is
                ' still selected by index.
                If PipeObj(SavedSelectedPipes.Keys(ix)).Number <> SavedSelectedPipes.Values(ix) Then
                    iz = SavedSelectedPipes.Keys(ix)
                    SavedSelectedPipes.RemoveAt(ix)
                    SavedSelectedPipes.Add(iz, PipeObj(iz).Number)
                End If
                If SavedSelectedPipes.Keys(ix) > 0 Then SelectedObjs.AddSelectedPipe(SavedSelectedPipes.Keys(ix))
            End If
        Next ix

        SelectedObjs.ClearSelectedJcts()

        Dim jz As Integer
        For ix = 0 To SavedSelectedJcts.Count - 1
            If SavedSelectedJcts.Keys(ix) > 0 And SavedSelectedJcts.Keys(ix) <= MaxJctIndex Then
                If JctObj(SavedSelectedJcts.Keys(ix)).Number <> SavedSelectedJcts.Values(ix) Then
                    jz = SavedSelectedJcts.Keys(ix)
                    SavedSelectedJcts.RemoveAt(ix)
                    SavedSelectedJcts.Add(jz, JctObj(jz).Number)
                End If
                If SavedSelectedJcts.Keys(ix) > 0 Then SelectedObjs.AddSelectedJct(SavedSelectedJcts.Keys(ix))
            End If
        Next ix

        SelectedObjs.ClearSelectedAnnotations()

        ' Annotations are stored by index only, so they are range-checked against NumAnnotations
        ' with no number comparison.
        For Each ix In SavedSelectedAnnotations
            If ix > 0 Then
                If ix <= AnnotationMgr.NumAnnotations Then SelectedObjs.AddSelectedAnnotation(ix)
            End If
        Next

        ' The saved lists are emptied after use; without SwapSettings a second restore therefore
        ' finds nothing and returns early.
        SavedSelectedPipes.Clear()
        SavedSelectedJcts.Clear()
        SavedSelectedAnnotations.Clear()
        If SwapSettings Then
            If sip.Count + sjp.Count + sap.Count > 0 Then
                For Each ip In sip
                    SavedSelectedPipes.Add(ip, PipeObj(ip).Number)
                Next
                For Each jx In sjp
                    SavedSelectedJcts.Add(jx, JctObj(jx).Number)
                Next
                For Each ix In sap
                    SavedSelectedAnnotations.Add(ix)
                Next
            End If

        End If
        ' The diagram selection is rebuilt from SelectedObjs so the Go view matches the model
        ' flags; junctions are added through their image object.
        FORMWorkspace.DiagramWS.Selection.Clear()
        For ip = 1 To SelectedObjs.NumSelectedPipes()
            PipeObj(SelectedObjs.GetSelectedPipe(ip)).Selected = True
            FORMWorkspace.DiagramWS.Selection.Add(PipeObj(SelectedObjs.GetSelectedPipe(ip)).GoPipe)
        Next ip
        For jx = 1 To SelectedObjs.NumSelectedJcts
            JctObj(SelectedObjs.GetSelectedJct(jx)).Selected = True
            FORMWorkspace.DiagramWS.Selection.Add(JctObj(SelectedObjs.GetSelectedJct(jx)).GoJunction.Image)
        Next jx
        With AnnotationMgr
            For ix = 1 To SelectedObjs.NumSelectedAnnotations
                .Annotation(SelectedObjs.GetSelectedAnnotation(ix)).Selected = True
                FORMWorkspace.DiagramWS.Selection.Add(.Annotation(SelectedObjs.GetSelectedAnnotation(ix)).GoAnnotation)
            Next ix
        End With
        FORMWorkspace.UpdateSelectionCount(True, False)
    End Sub

    ''' <summary>
    ''' Stores the current selection in the volatile lists, or with SaveAsNonVolatile in the
    ''' non-volatile lists. Each list is cleared just before it is refilled, and out-of-range
    ''' indices are dropped.
    ''' </summary>
    Friend Sub SaveSelectedItems(Optional SaveAsNonVolatile As Boolean = False)
        Try

            ' With nothing selected the routine returns before clearing anything, so the
            ' previously saved selection stays intact.
            If Not SelectedObjs.AnySelected Then Return
            If SaveAsNonVolatile = True Then
                SavedSelectedPipesNonVolatile.Clear()
            Else
                SavedSelectedPipes.Clear()
            End If
            ' A duplicate index would make SortedList.Add throw; the Catch then ends the save
            ' silently with later lists not yet refilled.
            For Each ip As Integer In SelectedObjs.GetSelectedPipes
                If ip > 0 And ip <= MaxPipeIndex Then
                    If SaveAsNonVolatile = True Then
                        SavedSelectedPipesNonVolatile.Add(ip, PipeObj(ip).Number)
                    Else
                        SavedSelectedPipes.Add(ip, PipeObj(ip).Number)
                    End If
                End If
            Next

            If SaveAsNonVolatile = True Then
                SavedSelectedJctsNonVolatile.Clear()
            Else
                SavedSelectedJcts.Clear()
            End If
            For Each jx As Integer In SelectedObjs.GetSelectedJcts
                If jx > 0 And jx <= MaxJctIndex Then
                    If SaveAsNonVolatile = True Then
                        SavedSelectedJctsNonVolatile.Add(jx, JctObj(jx).Number)
                    Else
                        SavedSelectedJcts.Add(jx, JctObj(jx).Number)
                    End If
                End If
            Next

            If SaveAsNonVolatile = True Then
                SavedSelectedAnnotationsNonVolatile.Clear()
            Else
                SavedSelectedAnnotations.Clear()
            End If
            For Each ix As Integer In SelectedObjs.GetSelectedAnnotations()
                If ix > 0 And ix <= AnnotationMgr.NumAnnotations Then
                    If SaveAsNonVolatile = True Then
                        SavedSelectedAnnotationsNonVolatile.Add(ix)
                    Else
                        SavedSelectedAnnotations.Add(ix)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets pipe link colors from ModeFlag. CodeOff clears them, and CodeAll gives each common size
    ''' group that has pipes its own color. Any other value is a group index whose pipes are drawn
    ''' in gold, with all other pipes cleared. Every call also turns off DR coloring.
    ''' </summary>
    Friend Sub ShowLinkPipesInColor(ByRef ModeFlag As Integer, Optional ByVal FromCommandLink As Boolean = False)
        Dim ip As Integer

        ' DR coloring and link coloring are treated as exclusive here, so the DR mode and its
        ' toolbar button are reset before any link mode is applied.
        WorkspacePipeDRColorMode = 0
        previousDRColored = 0
        FORMMenus.tb_View_ColorDRs.Checked = False
        FORMMenus.tb_View_ColorDRs.Pressed = False

        If EXE_Mode Then '<ERROR-HANDLING>
            On Error Resume Next
        End If '</ERROR-HANDLING>
        If ModeFlag = ColorCodeByPipeGroup.CodeOff Then ' 0, turn off link colored pipes
            WorkspacePipeLinkColorMode = ColorCodeByPipeGroup.CodeOff
            For ip = 1 To MaxPipeIndex
                With PipeObj(ip)
                    .WkspLinkPipeColor = Color.Empty
                End With
            Next ip
            FORMWorkspace.LBL_ColoredPipes.Caption = ""
            FORMWorkspace.LBL_ColoredPipes.Links(0).Visible = False
        ElseIf ModeFlag = ColorCodeByPipeGroup.CodeAll Then '-1      'color all pipes based on which group each pipe is in
            WorkspacePipeLinkColorMode = ColorCodeByPipeGroup.CodeAll
            Dim pCount As Integer = 0
            Dim grCount As Integer = 0
            ' grCount is counted from LinkData but not used in the label or the coloring.
            For ip = 1 To MaxPipeIndex
                With PipeObj(ip)
                    If .LinkData < 0 Then grCount += 1
                End With
            Next ip
            Dim useClr As Color = Color.Black

            ' One distinct color is requested per common size group. Colors are handed out in
            ' group order, skipping groups with no pipes. For example, with three such groups all
            ' holding pipes, they get colors 0, 1 and 2.
            Dim useColors As List(Of Color) = Graphics.GetNumberOfUniqueColors(CInt(ComponentData.WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)), 120)
            Dim uClrCnt = 0
            For gx = 1 To ComponentData.WkspGroups.NumGroups
                If ComponentData.WkspGroups(gx).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                    If ComponentData.WkspGroups(gx).NumPipes > 0 Then
                        useClr = useColors(uClrCnt)
                        For ip = 1 To ComponentData.WkspGroups(gx).NumPipes()
                            ' A pipe listed in more than one common size group ends up with the
                            ' color of the last such group.
                            GlobalDeclarations.PipeObj(ComponentData.WkspGroups(gx).PipeIndex(ip)).WkspLinkPipeColor = useClr
                            pCount += 1
                        Next ip
                        uClrCnt += 1
                    End If
                End If
            Next gx
            FORMWorkspace.LBL_ColoredPipes.Caption = "Pipes Colored by Common Size Group: All (" & pCount & " pipes)"
            FORMWorkspace.LBL_ColoredPipes.Links(0).Visible = True
        Else
            ' The group index is stored as the mode, so later refreshes can tell which group is
            ' highlighted.
            WorkspacePipeLinkColorMode = ModeFlag
            ' All pipes are cleared first so only the chosen group keeps a color.
            For ip = 1 To MaxPipeIndex
                PipeObj(ip).WkspLinkPipeColor = Color.Empty
            Next ip

            With ComponentData.WkspGroups(ModeFlag)
                Dim count As Integer = .NumPipes
                For ip = 1 To count
                    PipeObj(.PipeIndex(ip)).WkspLinkPipeColor = Color.Gold
                Next ip
            End With
            FORMWorkspace.LBL_ColoredPipes.Caption = "Pipes Colored by Common Size Group: " & ComponentData.WkspGroups(ModeFlag).GroupName & " (" & ComponentData.WkspGroups(ModeFlag).NumPipes() & " pipes)"
            FORMWorkspace.LBL_ColoredPipes.Visibility = BarItemVisibility.Always
        End If

        ' Invalidate forces the diagram to repaint with the new pipe colors.
        FORMWorkspace.DiagramWS.Invalidate()
        ' The color menus are refreshed only for calls coming from the command link, so their
        ' checked states follow the new mode.
        If FromCommandLink Then
            RefreshPipeColorsMenu()
            RefreshDRColorsMenu()
        End If

    End Sub

End Module
