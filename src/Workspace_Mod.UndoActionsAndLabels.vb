' Provides the workspace undo steps for cut, delete, duplicate and paste, along with label
' refresh, byte-combining, INI-check, lock, raw-data merge, optimization reset,
' specification-window and pipe-limit helpers. Undo cut and undo delete rebuild objects by passing
' saved text through ProcessClipStr, then treat every index above the counts recorded beforehand
' as newly restored and select and relabel those objects. Undo paste deletes the current
' selection, and undo duplicate delegates to it. The undo procedures share FORMWorkspace.UndoFlag,
' UndoString and RedoFlag, the JctObj and PipeObj arrays, and the define and connection undo
' arrays. Those arrays are swapped only when ForceUpdateConnections is -1 and the object-status
' button is pressed.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography
Imports DevExpress.Utils.Drawing
Imports Northwoods.Go
Imports Northwoods.Go.Draw
Imports EGIS.Mapping.Symbolizers
Imports EGIS.ShapeFileLib
Imports System.Numerics
Imports System.Windows.Forms.DataVisualization.Charting
Imports C1.Win.FlexGrid
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.ImageGallery
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.Office.Utils
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Alerter
Imports System.IO

Partial Module Workspace_Mod

    ''' <summary>
    ''' Restores objects removed by a cut by re-reading the text the cut left on the clipboard. If
    ''' 10 junctions existed and the clipboard holds 3, MaxJctIndex grows to 13, and indices 11 to
    ''' 13 are treated as restored.
    ''' </summary>
    Private Sub WorkspaceUndoCut(wrkspace As AFTDiagram)

        Dim I, J As Integer
        Dim ClipStr As String
        Dim TempMaxJct As Integer
        Dim TempMaxPipe As Integer
        Dim ErrorIndex As Integer
        Dim msg As String
        Dim JunctionImage As Integer
        Dim JctTagName As String
        Dim PipeTagName As String

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' These counts must be taken before ProcessClipStr adds objects, because the loops below
        ' start just past them.
        TempMaxJct = MaxJctIndex
        TempMaxPipe = MaxPipeIndex

        ClipStr = My.Computer.Clipboard.GetText()
        ' ProcessClipStr reports unreadable clipboard data by setting ErrorIndex to -1.
        ProcessClipStr(ClipStr, ErrorIndex, wrkspace, ProcessClipStrOffsetEnum.none, False, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)

        ' On failure, both undo and redo are disabled and the clipboard is emptied, so the same
        ' bad data cannot be offered again.
        If ErrorIndex = -1 Then
            'problem with data in the clipboard
            FORMWorkspace.UndoFlag = editEnum.EditNone
            FORMWorkspace.RedoFlag = False
            My.Computer.Clipboard.Clear()
            msg = "Could not undo cut operation. Data on clipboard is in error."
            ShowMessage(msg, MessageBoxButtons.OK , MessageBoxIcon.Stop, Nothing )

            Exit Sub
        End If

        My.Computer.Clipboard.Clear()

        ' A single-space undo string together with EditCut marks the workspace as holding an
        ' undone cut.
        FORMWorkspace.UndoString = " "
        FORMWorkspace.UndoFlag = editEnum.EditCut
        If MaxJctIndex > TempMaxJct Then
            ' Each restored junction is selected, its label text is refreshed, its label is
            ' realigned, and then its change effects are applied.
            For I = TempMaxJct + 1 To MaxJctIndex
                JunctionImage = JctObj(I).ImageIndex
                JctObj(I).Selected = True
                JctObj(I).UpdateJctLabel(True)
                UpdateObjectLabel(JctObj(I).GoJunction)
                JctChangeEffect(I, True)
            Next I
        End If

        If MaxPipeIndex > TempMaxPipe Then
            For J = TempMaxPipe + 1 To MaxPipeIndex
                PipeObj(J).Selected = True
                PipeObj(J).UpdateLabel(True)
                PipeChangeEffect(J, True)
            Next J
        End If


        ' Only indices up to the pre-restore maxima take part, so the objects just restored are
        ' left out of the define and connection swap.
        If WorkspacePref.ForceUpdateConnections = -1 Then
            'user wants to check all connections for accuracy
            If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
                For I = 1 To TempMaxJct
                    CommonNumbers.SwapIntegers(JctDefineUndoArray(I), CInt(JctObj(I).Defined))
                    CommonNumbers.SwapIntegers(JctConnectNumberUndoArray(I), JctObj(I).NumberOfPipes)
                Next I

                For J = 1 To TempMaxPipe
                    CommonNumbers.SwapIntegers(PipeDefineUndoArray(J), CInt(PipeObj(J).Defined))
                Next J
            End If
        End If

        ' The selection arrays are rebuilt here so that the SelectedObjs counts used below include
        ' the restored objects.
        SetSelectedArrays()

        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            AutoConnectAll(True)
        End If

        ' Pipe handles appear only when the selection is exactly one pipe and nothing else.
        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
            ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Reverses a delete by passing FORMWorkspace.UndoString back through ProcessClipStr. Unlike
    ''' undo cut, it reads the saved undo string instead of the clipboard and keeps that string
    ''' afterwards. It also rebuilds connections and solver connection indexes for each restored
    ''' object.
    ''' </summary>
    Private Sub WorkspaceUndoDelete(wrkspace As AFTDiagram)

        Dim I, J As Integer
        Dim msg As String
        Dim ClipStr As String
        Dim TempMaxJct As Integer
        Dim TempMaxPipe As Integer
        Dim ErrorIndex As Integer
        Dim PipeTagName As String
        Dim JctTagName As String
        Dim JunctionImage As Integer
        Dim OnOffSwitch As Short
        Dim SetAnnotationAndSelect As Boolean
        Dim SolverObjType As ComponentData.objtypesEnum

        ' In EXE_Mode, run-time errors are skipped and execution continues at the next statement.
        If EXE_Mode Then On Error Resume Next

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        TempMaxJct = MaxJctIndex
        TempMaxPipe = MaxPipeIndex

        'clear all selections -- this allows the objects just added to be selected
        NoItemsSelected(False)

        ' The undo text is saved and written back after the call, so the same string stays
        ' available whatever ProcessClipStr does with its argument.
        ClipStr = FORMWorkspace.UndoString
        ProcessClipStr(FORMWorkspace.UndoString, ErrorIndex, wrkspace, ProcessClipStrOffsetEnum.none, , UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)
        FORMWorkspace.UndoString = ClipStr
        If ErrorIndex = -1 Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
            msg = "Could not undo delete operation."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing)
            Exit Sub
        End If

        If MaxJctIndex > TempMaxJct Then
            For I = TempMaxJct + 1 To MaxJctIndex
                JunctionImage = JctObj(I).ImageIndex
                JctObj(I).Selected = True
                JctObj(I).UpdateJctLabel(True)
                ' A restored junction has its pipe connections re-established before its solver
                ' connection indexes are set from index I.
                JctObj(I).SetConnectedPipes(False, False)
                SolverObjType = ComponentData.objtypesEnum.objtypeJct
                SolveMod.SetSolverObjConnectionIndexes(SolverObjType, I)
                UpdateObjectLabel(JctObj(I).GoJunction)
                JctChangeEffect(I, True)
            Next I
        End If

        If MaxPipeIndex > TempMaxPipe Then
            For J = TempMaxPipe + 1 To MaxPipeIndex
                PipeObj(J).Selected = True
                PipeObj(J).UpdateLabel(True)
                PipeObj(J).SetConnectedJcts(False, False)
                SolverObjType = ComponentData.objtypesEnum.objtypePipe
                SolveMod.SetSolverObjConnectionIndexes(SolverObjType, J)
                PipeChangeEffect(J, True)
            Next J
        End If

        ' The flag is set to EditDeleted only on success; the failure path above leaves it as
        ' EditNone.
        FORMWorkspace.UndoFlag = editEnum.EditDeleted

        If WorkspacePref.ForceUpdateConnections = -1 Then
            'user wants to check all connections for accuracy
            If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
                For I = 1 To TempMaxJct
                    CommonNumbers.SwapIntegers(JctDefineUndoArray(I), CInt(JctObj(I).Defined))
                    CommonNumbers.SwapIntegers(JctConnectNumberUndoArray(I), JctObj(I).NumberOfPipes)
                Next I

                For J = 1 To TempMaxPipe
                    CommonNumbers.SwapIntegers(PipeDefineUndoArray(J), CInt(PipeObj(J).Defined))
                Next J
            End If
        End If

        SetSelectedArrays()

        ' Unlike undo cut, auto-connect here depends on FORMMDI.ModelReady rather than on the
        ' object-status button.
        If FORMMDI.ModelReady Then
            AutoConnectAll(True)
        End If

        UpdateEditMenus()

        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
            ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Undo duplicate reuses undo paste, which deletes the current selection. The undo string is
    ''' captured first and restored afterwards, and the flag is set back to EditDuplicate, so the
    ''' recorded state shows a duplicate rather than a paste.
    ''' </summary>
    Private Sub WorkspaceUndoDup()

        Dim LocalClipString As String

        If EXE_Mode Then On Error Resume Next

        'undoing duplicate is the same as undoing a paste
        LocalClipString = FORMWorkspace.UndoString

        WorkspaceUndoPaste()

        FORMWorkspace.UndoFlag = editEnum.EditDuplicate
        FORMWorkspace.UndoString = LocalClipString
        FORMWorkspace.RedoFlag = True

    End Sub

    Friend Sub DrawArrow_DEAD(ByRef X1 As Single, ByRef Y1 As Single, ByRef X2 As Single, ByRef Y2 As Single, g As System.Drawing.Graphics, ByRef ArrowSize As Single)

    End Sub

    ''' <summary>
    ''' Returns True only when the link's bounds are smaller than one grid cell in both directions.
    ''' With a 10 by 10 cell, bounds of 40 by 5 give False because the width is not too small.
    ''' </summary>
    Friend Function PipeSegmentTooSmall(ByRef PipeIndex As Integer) As Boolean

        PipeSegmentTooSmall = False
        With PipeObj(PipeIndex).GoPipe.RealLink
            If .Bounds.Width < FORMWorkspace.DiagramWS.Grid.CellSize.Width And .Bounds.Height < FORMWorkspace.DiagramWS.Grid.CellSize.Height Then
                'both dimensions are too small
                PipeSegmentTooSmall = True
            End If
        End With

    End Function

    ''' <summary>
    ''' Reverses a paste by deleting whatever is selected at call time, which is expected to be the
    ''' pasted objects. Junctions, pipes and annotations are deleted in that order.
    ''' </summary>
    Private Sub WorkspaceUndoPaste()

        Dim PipeTagName As String
        Dim JctTagName As String
        Dim I, J, K As Integer
        Dim ErrFlag As Integer
        Dim TempEditFlag As Integer
        Dim JctIndex As Integer
        Dim ColorRed As Integer
        Dim onoff As Integer
        Dim Hold As String
        Dim SolverObjType As ComponentData.objtypesEnum

        If EXE_Mode Then On Error Resume Next

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'delete all selected JUNCTIONS
        If SelectedObjs.NumSelectedJcts > 0 Then
            ' Positions are walked from last to first, so if a deletion drops an entry from the
            ' selection, the lower positions still refer to the same objects.
            For K = SelectedObjs.NumSelectedJcts To 1 Step -1
                Dim JunctionIndex As Integer = SelectedObjs.GetSelectedJct(K)
                SwitchAndDelJct(JunctionIndex, ErrFlag, False, True)
            Next K
        End If

        'delete all selected PIPES
        If SelectedObjs.NumSelectedPipes > 0 Then
            For K = SelectedObjs.NumSelectedPipes To 1 Step -1
                Dim PipeIndex As Integer = SelectedObjs.GetSelectedPipe(K)
                SwitchAndDelPipe(PipeIndex, ErrFlag, True)
            Next K
        End If

        'delete all selected ANNOTATION OBJECTS
        If SelectedObjs.NumSelectedAnnotations > 0 Then
            For K = SelectedObjs.NumSelectedAnnotations To 1 Step -1
                AnnotationMgr.SwitchAndDeleteAnnotation(SelectedObjs.GetSelectedAnnotation(K), False, True)
            Next K
        End If

        'clean things up
        TempEditFlag = FORMWorkspace.UndoFlag
        Call NoItemsSelected(False)

        If WorkspacePref.ForceUpdateConnections = -1 Then
            'user wants to check all connections for accuracy
            If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
                ' No objects were added here, so the swap covers every remaining object up to the
                ' current maxima.
                For I = 1 To MaxJctIndex
                    CommonNumbers.SwapIntegers(JctDefineUndoArray(I), CInt(JctObj(I).Defined))
                    CommonNumbers.SwapIntegers(JctConnectNumberUndoArray(I), JctObj(I).NumberOfPipes)
                Next I

                For J = 1 To MaxPipeIndex
                    CommonNumbers.SwapIntegers(PipeDefineUndoArray(J), CInt(PipeObj(J).Defined))
                Next J
            End If
        End If

        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            AutoConnectAll(True)
        End If

        FORMWorkspace.UndoFlag = TempEditFlag
        ' Setting RedoFlag lets the paste just removed be redone.
        FORMWorkspace.RedoFlag = True

        UpdateEditMenus()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Reads the two bytes as a big-endian value: Hi 1 and Lo 2 give 256 + 2 = 258.
    ''' </summary>
    Friend Function Add2Bytes(ByRef Hi As Byte, ByRef Lo As Byte) As Integer

        Add2Bytes = ((Hi * 256) + Lo)

    End Function

    ''' <summary>
    ''' Combines four bytes most-significant first: 0, 1, 0, 2 gives 65536 + 2 = 65538. The result
    ''' fits in an Integer only while HiHi is below 128.
    ''' </summary>
    Friend Function Add4Bytes(ByRef HiHi As Byte, ByRef HiLo As Byte, ByRef LoHi As Byte, ByRef LoLo As Byte) As Integer

        Add4Bytes = (HiHi * 16777216) + (HiLo * 65536) + (LoHi * 256) + LoLo

    End Function


    ''' <summary>
    ''' Checks that INI_FileName can be opened for input by opening it and closing it again. Under
    ''' On Error Resume Next, any failure shows up only in Err.Number. Error 53, file not found,
    ''' gets its own message, and any other positive error shows the runtime's error text.
    ''' </summary>
    Friend Sub CheckINIFile(ByRef ErrorFlag As Integer) 'ErrorFlag = 0 means no error. ErrorFlag = -1 means error.

        Dim Hold As String
        Dim FileNumber As Integer

        On Error Resume Next

        ErrorFlag = 0
        ' FreeFile supplies a file number that is not already in use, for the open and close
        ' below.
        FileNumber = FreeFile()
        FileOpen(FileNumber, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Select Case Err().Number
            Case 53
                'REMARK:  File Not Found
                Hold = INI_FileName & " file not found. Defaults must first be set before they can be recalled as User defaults."
                ShowMessage(Hold,  MessageBoxButtons.OK , MessageBoxIcon.Exclamation ,Nothing)
            Case 0
                'REMARK: No Error
            Case Is > 0
                Hold = "The following error occurred when opening file " & INI_FileName & ":" & vbCrLf & vbCrLf
                Hold = Hold & "      " & ErrorToString(Err().Number) & vbCrLf & vbCrLf
                Hold = Hold & "User defaults not obtained."
                ShowMessage(Hold, MessageBoxButtons.OK, MessageBoxIcon.Error,Nothing)
        End Select

        FileClose(FileNumber)

        ' ErrorFlag becomes -1 when an error number is set at this point; otherwise it stays at
        ' the 0 assigned on entry.
        If Err().Number > 0 Then
            ErrorFlag = -1
        End If

    End Sub

    ''' <summary>
    ''' Maps a lock state of 1 to -1 and any other state to 0 before calling Lock_Object. It then
    ''' clears the undo state and re-selects pipes in the diagram.
    ''' </summary>
    Friend Sub CheckLock(Optional FromUndo As Boolean = False)

        Dim Hold As Integer

        If GetLockState() = 1 Then
            Hold = -1
        Else
            Hold = 0
        End If

        Call Lock_Object(Hold, FromUndo)

        FORMWorkspace.UndoFlag = editEnum.EditNone
        FORMWorkspace.DiagramWS.AFTReSelectPipes()

    End Sub



    ''' <summary>
    ''' During a merge, finds the first raw-data line (from 1) whose key equals OldKey and decides
    ''' which key the merged object will use. FoundAtIndex stays 0 when no key matches. RawDataDone
    ''' ensures each line is resolved only once, so later objects sharing the same OldKey reuse the
    ''' first decision recorded in RawDataNewKey.
    ''' </summary>
    Private Sub ChangeRawDataOnMerge(ByRef ObjType As ComponentData.objtypesEnum, ByRef ObjIndex As Integer, ByRef OldKey As String, ByRef NumRawDataLocal As Integer, ByRef RawDataLine() As String, ByRef RawDataKeys() As String, ByRef RawDataNewKey() As String, ByRef RawDataDone() As Boolean, ByRef FoundAtIndex As Integer)

        Dim J As Integer

        If EXE_Mode Then On Error Resume Next

        FoundAtIndex = 0
        For J = 1 To NumRawDataLocal
            If RawDataKeys(J) = OldKey Then
                FoundAtIndex = J
                Exit For
            End If
        Next J

        If FoundAtIndex = 0 Then
            Exit Sub
        End If

        Dim DataChanged As Boolean
        Dim SetIndex As Integer

        If RawDataDone(FoundAtIndex) = False Then

            ' DataChanged starts True, so a key with no existing set in the manager (SetIndex 0)
            ' always gets a new set and a new key.
            DataChanged = True
            SetIndex = ComponentData.RawDataManager.GetDataSetIndex(OldKey)
            If SetIndex > 0 Then
                ' A temporary set is parsed from the incoming line only to compare it with the
                ' existing set; it is released afterwards.
                Dim rdSet As New RawDataSet
                Dim cFrom As Integer = 1
                rdSet.ParseDataSetData(RawDataLine(FoundAtIndex), cFrom, True)
                DataChanged = RawDataManager.RawDataSet(SetIndex).HasDataChanged(rdSet)

                rdSet = Nothing
            End If

            If DataChanged Then
                'should get next available key not use OldKey

                RawDataNewKey(FoundAtIndex) = ComponentData.RawDataManager.GetNextRawDataRef()
                SetIndex = RawDataManager.CreateRawDataSet(RawDataNewKey(FoundAtIndex))

                Dim cFrom As Integer = 1
                ComponentData.RawDataManager.RawDataSet(SetIndex).ParseDataSetData(RawDataLine(FoundAtIndex), cFrom, True)
            Else
                ' Identical data keeps the original key, so no duplicate set is created.
                RawDataNewKey(FoundAtIndex) = OldKey
            End If

            RawDataDone(FoundAtIndex) = True
        Else
            'nothing to do!
        End If

    End Sub


    ''' <summary>
    ''' Empties the pipe, CV, pump and junction optimization groups. Each group has its sets
    ''' cleared, its project count set to 0 and its array set to Nothing, so the counts and arrays
    ''' stay consistent.
    ''' </summary>
    Friend Sub ClearOptimizationData()

        Optimization_Mod.PipeConstraints.ClearAllSets
        Optimization_Mod.NumberOfProjectPipeSizeRanges = 0
        Optimization_Mod.PipeSizeRange = Nothing

        Optimization_Mod.CVConstraints.ClearAllSets
        Optimization_Mod.NumberOfProjectCVLists = 0
        Optimization_Mod.CVLists = Nothing

        Optimization_Mod.PumpConstraints.ClearAllSets
        Optimization_Mod.NumberOfProjectPumpLists = 0
        Optimization_Mod.PumpLists = Nothing

        Optimization_Mod.JctConstraints.ClearAllSets
        Optimization_Mod.NumberOfProjectJctLists = 0
        Optimization_Mod.JctLists = Nothing

    End Sub

    ''' <summary>
    ''' Keeps opening specification windows while either FORMWorkspace.WorkspaceJctIndex or
    ''' WorkspacePipeIndex is positive, one window per pass. A window can leave a jump target in
    ''' these indices, letting the user move between objects without going back to the workspace.
    ''' The junction branch does not reset the indices itself, so its passes end only through the
    ''' values ShowJctSpecForm leaves.
    ''' </summary>
    Friend Sub OpenSpecWindow(ByRef PipeLeftShow As Single, ByRef PipeTopShow As Single, Optional ByRef SpecWindowUsageFlag As specwinUsageEnum = specwinUsageEnum.specwinUsageNormal)

        Dim IncrementPipe As Boolean

        Do While FORMWorkspace.WorkspaceJctIndex + FORMWorkspace.WorkspacePipeIndex > 0

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            If FORMWorkspace.WorkspaceJctIndex > 0 Then
                If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then

                    If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                        WriteDebugLineToFile("  Calling ShowJctSpecForm", 0, "", 8, 0, False)
                    End If
                    ShowJctSpecForm(0, IncrementPipe, SpecWindowUsageFlag, 0)
                    If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                        WriteDebugLineToFile("  Back from ShowJctSpecForm", 0, "", 8, 0, False)
                    End If
                Else
                    ShowJctSpecForm(1, IncrementPipe, SpecWindowUsageFlag, 0)
                    ' When the workspace is not the active window, FORMInput's jump targets are
                    ' filled only if still zero, taking the current workspace indices.
                    If FORMInput.JumpToJctIndex = 0 Then FORMInput.JumpToJctIndex = FORMWorkspace.WorkspaceJctIndex
                    If FORMInput.JumpToPipeIndex = 0 Then FORMInput.JumpToPipeIndex = FORMWorkspace.WorkspacePipeIndex
                End If
            ElseIf FORMWorkspace.WorkspacePipeIndex > 0 Then
                Dim FORMPipeSpecs1 As New Pipe_Form
                FORMPipeSpecs1.FormUsage = SpecWindowUsageFlag
                FORMPipeSpecs1.CurrentPipeIndex = FORMWorkspace.WorkspacePipeIndex
                If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                    ' The pipe is passed as a negated index, the sign convention used elsewhere in
                    ' this module to tell pipes from junctions.
                    SelectObjectGraphics(-FORMWorkspace.WorkspacePipeIndex, False)
                End If
                FORMPipeSpecs1.ShowDialog()
                FORMWorkspace.OpeningSpecWindow = False

                ' Accepting clears the pipe index and moves on to any junction the form asked to
                ' jump to. Cancelling clears both indices, which ends the loop.
                If FORMPipeSpecs1.Cancelled = False Then
                    FORMWorkspace.WorkspacePipeIndex = 0
                    If FORMPipeSpecs1.JumpToJctIndex > 0 Then FORMWorkspace.WorkspaceJctIndex = FORMPipeSpecs1.JumpToJctIndex
                    ApplyPipeAndJunctionLayers()
                    FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()
                Else
                    FORMWorkspace.WorkspacePipeIndex = 0
                    FORMWorkspace.WorkspaceJctIndex = 0
                End If
                FORMPipeSpecs1.Dispose()

            End If

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Checking loop -- J" & ToSTR(FORMWorkspace.WorkspaceJctIndex) & " -- P" & ToSTR(FORMWorkspace.WorkspacePipeIndex), 0, "", 8, 0, False)
            End If

            SuppressClearOutput = False

        Loop

        UpdateJctImages()

        Call LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)

    End Sub

    ''' <summary>
    ''' Only pipe objects get a label update here; junction and annotation objects are left as they
    ''' are. Any exception is ignored.
    ''' </summary>
    Friend Sub SetupObjectLabel(obj As AFTDiagramObject)

        Try
            Select Case obj.AFTType
                Case AFTDiagramObjectType.Annotation

                Case AFTDiagramObjectType.Junction

                Case AFTDiagramObjectType.Pipe
                    obj.AFTPipe.UpdateLabel(True)
            End Select

        Catch ex As Exception

        End Try

    End Sub

    Friend Sub UpdateWorkspaceLabelFonts()

        Dim FontName As String
        Dim FontSize As Single
        Dim FontBoldOnOffSwitch As Short
        Dim FontItalicizeOnOffSwitch As Short

        ' The font's Bold and Italic Booleans convert to Short as -1 for True and 0 for False.
        With FORMWorkspace.DiagramWS
            FontName = .Font.Name
            FontSize = .Font.Size
            FontBoldOnOffSwitch = .Font.Bold
            FontItalicizeOnOffSwitch = .Font.Italic
        End With

    End Sub

    ''' <summary>
    ''' ObjI follows the sign convention: 0 refreshes every label, a negative value selects a pipe
    ''' and a positive value selects a junction. For example, ObjI = -4 updates PipeObj(4). Only the
    ''' all-objects path invalidates each object's views, but the whole diagram is invalidated in
    ''' every path, and exceptions are ignored.
    ''' </summary>
    Friend Sub UpdateWorkspaceLabels(Optional ByRef ObjI As Integer = 0)

        'this sub updates the LABEL, given either a pipe or junction index

        Try

            If ObjI = 0 Then
                For I As Integer = 1 To MaxJctIndex
                    JctObj(I).UpdateJctLabel(True)
                    JctObj(I).GoJunction.InvalidateViews()
                Next I

                For I As Integer = 1 To MaxPipeIndex
                    PipeObj(I).UpdateLabel(True)
                    PipeObj(I).GoPipe.InvalidateViews()
                Next I

            Else
                If ObjI < 0 Then
                    PipeObj(Math.Abs(ObjI)).UpdateLabel(True)
                Else
                    JctObj(ObjI).UpdateJctLabel(True)
                End If
            End If

            FORMWorkspace.DiagramWS.Invalidate()

        Catch ex As Exception

        End Try

    End Sub

    Friend Sub UpdateObjectLabel(Obj As AFTDiagramObject)

        Try

            Dim LabelText As String

            ' Annotations are left unchanged; junction and pipe labels receive their trimmed label
            ' text.
            Select Case Obj.AFTType
                Case AFTDiagramObjectType.Annotation

                Case AFTDiagramObjectType.Junction
                    If Obj.AFTJunction Is Nothing Then Exit Sub

                    LabelText = Obj.AFTJunction.LabelText.Trim
                    Obj.AFTLabel.Text = LabelText

                    ' JctLabelLoc values 0 to 7 run clockwise from top center; any other value
                    ' leaves the current alignment in place.
                    If Obj.AFTJunction.WSLabelDefaultLocation Then
                        Select Case WorkspacePref.JctLabelLoc
                            Case 0
                                Obj.AFTAlignLabel(AFTDiagramAlign.TopCenter)
                            Case 1
                                Obj.AFTAlignLabel(AFTDiagramAlign.TopRight)
                            Case 2
                                Obj.AFTAlignLabel(AFTDiagramAlign.Right)
                            Case 3
                                Obj.AFTAlignLabel(AFTDiagramAlign.BottomRight)
                            Case 4
                                Obj.AFTAlignLabel(AFTDiagramAlign.BottomCenter)
                            Case 5
                                Obj.AFTAlignLabel(AFTDiagramAlign.BottomLeft)
                            Case 6
                                Obj.AFTAlignLabel(AFTDiagramAlign.Left)
                            Case 7
                                Obj.AFTAlignLabel(AFTDiagramAlign.TopLeft)
                        End Select
                    End If
                Case AFTDiagramObjectType.Pipe
                    If Obj.AFTPipe Is Nothing Then Exit Sub

                    LabelText = Obj.AFTPipe.LabelText.Trim
                    Obj.AFTLabel.Text = LabelText
            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same sign convention, where a positive index is a junction and a negative one a
    ''' pipe. It zeroes the object's workspace label index and lowers MaxWSLabelIndex by one, but
    ''' only if the previous label index was positive.
    ''' </summary>
    Friend Sub SwitchAndDeleteLabel(ByRef ObjIndex As Integer)

        'this deletes the workspace label from the label array only and sets the workspace label index to zero

        Dim LabelIndex As Integer
        Dim objtype As ComponentData.objtypesEnum

        If ObjIndex > 0 Then
            'deleting junction label
            With JctObj(ObjIndex)
                LabelIndex = .WSLabelIndex
                .WSLabelIndex = 0
            End With
            objtype = ComponentData.objtypesEnum.objtypeJct
        Else
            'deleting pipe label
            With PipeObj(Math.Abs(ObjIndex))
                LabelIndex = .WSLabelIndex
                .WSLabelIndex = 0
            End With
            objtype = ComponentData.objtypesEnum.objtypePipe
        End If

        'this escape should never  happen but is added either way
        If LabelIndex <= 0 Then Exit Sub

        MaxWSLabelIndex = MaxWSLabelIndex - 1

    End Sub

    Friend Function OKToAddNewPipe() As Boolean

        Dim IsOK As Boolean
        Dim Msg As String

        IsOK = True
        Msg = ""

        ' A new pipe is allowed while MaxPipeIndex + 1 does not exceed MaxAllowedPipes. With a
        ' limit of 50 and 50 pipes already present, 51 > 50, so a message is shown and False is
        ' returned. DemoType 1 changes only the wording of that message.
        If MaxPipeIndex + 1 > MaxAllowedPipes Then
            If DemoType = 1 Then
                Msg = "Cannot add new pipe. Maximum number of pipes allowed in Demo Option 1 is " & MaxAllowedPipes & "."
            Else
                Msg = "Cannot add new pipe. Maximum number of pipes allowed is " & MaxAllowedPipes & "."
            End If
        End If

        If Not String.IsNullOrEmpty(Msg) Then
            IsOK = False
            ShowMessage(Msg,  MessageBoxButtons.OK , MessageBoxIcon.Exclamation ,Nothing)
        End If

        Return IsOK

    End Function

End Module
