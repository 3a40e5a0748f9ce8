' Builds the text shown in hover popups for a pipe or junction, rotates the selected workspace
' objects a quarter turn, computes the two parallel lines drawn between a pair of junctions, and
' keeps the grid display in step across two diagrams. The popup builders read values already
' placed in the FORMOutput grids, using the object's OutputGridRow and the display-order tables in
' ComponentData.OutputData, so those grids must be filled first. Rotation works on the shared
' PipeObj, JctObj and AnnotationMgr arrays through the indices held by SelectedObjs. It records an
' undo string before changing anything, then runs the pipe and junction change-effect routines and
' refreshes model status and menus.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports System.Runtime.InteropServices
Imports DevExpress.XtraCharts.Native
Imports Northwoods.Go
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraCharts
Imports DevExpress.XtraSpreadsheet.Model
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.JoinPipes
Imports DevExpress.XtraEditors
Partial Module Workspace_Mod

    ''' <summary>
    ''' Returns one two-element entry per displayed parameter, name before the first "=" and value
    ''' with units after it. OutputType 0 gives the output grid only, 1 gives the sizing grid only,
    ''' and 2 gives both, with a "(Sizing Data)" marker row between them.
    ''' </summary>
    Friend Function FillPipeOutputPopup(ByRef Pipe As Pipe_Cls, Optional ByRef OutputType As Integer = 0) As List(Of String())
        ' Slot 0 holds a heading or status message. The returned list is built from slot 1 up to
        ' DisplayColNum, so slot 0 never reaches the caller, and the status cases return an empty
        ' list.
        Dim OutString(500) As String 'number of outstrings MUST be larger than number of threads
        Dim RowNum As Integer
        Dim Flag As Boolean
        Dim NumRows As Integer
        Dim RetStr As String
        Dim DisplayNumber As Integer
        Dim ParamIndex As Integer
        Dim ColHeading As String
        Dim IsColumnFound As Boolean
        Dim ColNum As Integer
        Dim OptGrid As RENVEVIAGrid
        Dim ColHeadingStr As String
        Dim ValueStr As Object
        Dim DisplayColNum As Integer

        ' When EXE_Mode is set, a runtime error moves on to the next statement instead of raising.
        ' In other modes errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ColNum = 0
        NumRows = 0

        ' The checks run in order. Missing output wins over a hidden pipe, which wins over an
        ' undisplayed scenario, and only when all three pass are any rows built.
        If Not ComponentData.OutputData.IsThereOutput Or ComponentData.OutputData.NumPipeParamsUsed = 0 Then
            OutString(0) = "No Output"
        ElseIf Not Pipe.ShowInOutput Then
            OutString(0) = "Pipe Output Hidden"
        ElseIf Not IsCurrentScenarioOutputDisplayed() Then
            OutString(0) = "Current Scenario Not Displayed"
        Else
            ' Types 0 and 2 read the normal output grid; type 1 skips straight to sizing data.
            If OutputType = 0 Or OutputType = 2 Then
                OutString(0) = "(Output Data)"

                ' The pipe's row in GRD_PipeOutput. Column 0 is not read, so the loop starts at
                ' display column 1.
                RowNum = Pipe.OutputGridRow
                For DisplayNumber = 1 To (FORMOutput.GRD_PipeOutput.Cols - 1)
                    ' Reset on each pass so a failed lookup below leaves a negative index and the
                    ' column is skipped.
                    ParamIndex = -1

                    With ComponentData.OutputData
                        ' Maps the grid's display column to an entry in DisplayOrderPipe. That
                        ' entry's ParamID then indexes PipeOutputParams for the header, unit type
                        ' and chosen display units.
                        ColNum = GetDisplayIndexFromColumn(.NumPipeParamsUsed, .DisplayOrderPipe, DisplayNumber)
                        ParamIndex = .DisplayOrderPipe(ColNum).ParamID
                        ColHeading = GetCustomDisplayUnit(ComponentData.PipeOutputParams(ParamIndex).UnitType, .DisplayOrderPipe(ColNum).OutputDisplayUnits)
                    End With

                    If Not ParamIndex < 0 Then
                        ColHeadingStr = Non_vbCrLf_String(ComponentData.PipeOutputParams(ParamIndex).HeaderNoUnits)
                        ValueStr = FORMOutput.GRD_PipeOutput.TextMatrix(RowNum, DisplayNumber)
                        ' Numeric cells are reformatted with the user's digit setting. Anything
                        ' else, such as text flags, is shown exactly as the grid holds it.
                        If IsNumeric(ValueStr) Then
                            ColHeadingStr = ColHeadingStr & " = " & FormattedNumber(CDbl(ValueStr), CDbl(ValueStr), CDbl(ValueStr), ComponentData.OutputData.Digits)
                        Else
                            ColHeadingStr = ColHeadingStr & " = " & ValueStr.ToString
                        End If

                        ' Unit text is appended only for parameters flagged as using units, giving
                        ' for example "Velocity = 3.2 ft/sec" rather than a bare number.
                        If ComponentData.PipeOutputParams(ParamIndex).UsesUnits Then
                            ColHeadingStr = ColHeadingStr & " " & GetCustomDisplayUnit(ComponentData.PipeOutputParams(ParamIndex).UnitType, ColHeading)
                        End If
                        ' DisplayColNum counts only rows actually written, so skipped columns
                        ' leave no gaps in OutString.
                        DisplayColNum = DisplayColNum + 1
                        OutString(DisplayColNum) = ColHeadingStr
                    End If
                Next DisplayNumber
            End If

            ' Sizing rows are considered only when automated sizing is in use, the caller asked
            ' for type 1 or 2, and OptimizeLevel is at least 4.
            If IsAutomatedSizingUsedAny() Then
                If OutputType = 1 Or OutputType = 2 Then
                    If Not OptimizationData.OptimizeLevel < 4 Then
                        ' With both sections requested, the marker becomes its own returned row.
                        ' For sizing-only it goes to slot 0 and is not returned.
                        If OutputType = 2 Then
                            DisplayColNum = DisplayColNum + 1
                            OutString(DisplayColNum) = "(Sizing Data)"
                        Else
                            OutString(0) = "(Sizing Data)"
                        End If

                        ' Pipes that are not discrete or dependent have no sizing row, so a single
                        ' "Pipe Not Sized" line is returned instead.
                        If Not Pipe.IsPipeDiscreteOrDependent Then
                            DisplayColNum = DisplayColNum + 1
                            OutString(DisplayColNum) = "Pipe Not Sized"
                        Else
                            OptGrid = FORMOutput.GRD_PipeOptOutput
                            Flag = False
                            With OptGrid
                                NumRows = .Rows
                                ' Finds the sizing-grid row whose RowData equals this pipe's
                                ' PipeIndex. Exit For leaves RowNum on the matching row, and that
                                ' row is reused below to read the values.
                                For RowNum = 1 To NumRows - 1
                                    If (.RowData(RowNum) = Pipe.PipeIndex) Then
                                        Flag = True
                                        Exit For
                                    End If
                                Next RowNum 'check next row in pipe output grid
                            End With
                            ' No matching row gives one "Pipe Not Found" line instead of parameter
                            ' rows.
                            If Not Flag Then
                                DisplayColNum = DisplayColNum + 1
                                OutString(DisplayColNum) = "Pipe Not Found"
                            Else
                                ' Same column walk as the output section, but using the sizing
                                ' display order, the sizing parameter list and the row found by
                                ' the search above.
                                For DisplayNumber = 1 To (FORMOutput.GRD_PipeOptOutput.Cols - 1)
                                    ParamIndex = -1

                                    With ComponentData.OutputData
                                        ColNum = GetDisplayIndexFromColumn(.NumPipeOptParamsUsed, .DisplayOrderPipeOpt, (DisplayNumber))
                                        ParamIndex = .DisplayOrderPipeOpt(ColNum).ParamID
                                        ColHeading = GetCustomDisplayUnit(ComponentData.PipeOptOutputParams(ParamIndex).UnitType, .DisplayOrderPipeOpt(ColNum).OutputDisplayUnits)
                                    End With

                                    If Not ParamIndex < 0 Then
                                        ColHeadingStr = Non_vbCrLf_String(ComponentData.PipeOptOutputParams(ParamIndex).HeaderNoUnits)
                                        ValueStr = FORMOutput.GRD_PipeOptOutput.TextMatrix(RowNum, DisplayNumber)
                                        If IsNumeric(ValueStr) Then
                                            ColHeadingStr = ColHeadingStr & " = " & FormattedNumber(CDbl(ValueStr), CDbl(ValueStr), CDbl(ValueStr), ComponentData.OutputData.Digits)
                                        Else
                                            ColHeadingStr = ColHeadingStr & " = " & ValueStr.ToString
                                        End If

                                        If ComponentData.PipeOptOutputParams(ParamIndex).UsesUnits Then
                                            ColHeadingStr = ColHeadingStr & " " & GetCustomDisplayUnit(ComponentData.PipeOptOutputParams(ParamIndex).UnitType, ColHeading)
                                        End If
                                        DisplayColNum = DisplayColNum + 1
                                        OutString(DisplayColNum) = ColHeadingStr
                                    End If
                                Next DisplayNumber
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' after placing all the text in the outstring variable, adust length of outstring variable and assign to function value
        Dim PipeOutput As List(Of String()) = New List(Of String())
        ' Splitting at most into two parts keeps any later "=" inside the value. "Velocity = 3.2
        ' ft/sec" becomes "Velocity " and " 3.2 ft/sec", with the surrounding spaces kept.
        Dim splitChar() As Char = {"="c}
        For i As Integer = 1 To DisplayColNum
            Dim outArray As String() = OutString(i).Split(splitChar, 2)
            PipeOutput.Add(outArray)
        Next
        Return PipeOutput
    End Function

    ''' <summary>
    ''' Junction counterpart of the pipe popup builder. It has output data only, no sizing section,
    ''' and returns name/value pairs that are trimmed.
    ''' </summary>
    Friend Function FillJctOutputPopup(ByRef Jct As JunctionCommon) As List(Of String())
        Dim OutString(500) As String 'number of outstrings MUST be larger than number of threads
        Dim RowNum As Integer
        Dim NumRows As Integer
        Dim RetStr As String
        Dim DisplayNumber As Integer
        Dim ParamIndex As Integer
        Dim ColHeading As String
        Dim IsColumnFound As Boolean
        Dim ColNum As Integer
        Dim ColHeadingStr As String
        Dim ValueStr As Object
        Dim DisplayColNum As Integer

        If EXE_Mode Then On Error Resume Next

        ColNum = 0
        NumRows = 0

        ' Same status precedence as for pipes; each status case returns an empty list because only
        ' slots from 1 upward are returned.
        If Not ComponentData.OutputData.IsThereOutput Or ComponentData.OutputData.NumJctParamsUsed = 0 Then
            OutString(0) = "No Output"
        ElseIf Not Jct.ShowInOutput Then
            OutString(0) = "Junction Output Hidden"
        ElseIf Not IsCurrentScenarioOutputDisplayed() Then
            OutString(0) = "Output Not Displayed"
        Else
            OutString(0) = "(Output Data)"

            RowNum = Jct.OutputGridRow
            ' Columns and values are always read from the first grid in GRDLST_JunctionOutput, at
            ' the junction's OutputGridRow.
            For DisplayNumber = 1 To (FORMOutput.GRDLST_JunctionOutput(0).Cols - 1)
                ParamIndex = -1
                With ComponentData.OutputData
                    ColNum = GetDisplayIndexFromColumn(.NumJctParamsUsed, .DisplayOrderJct, DisplayNumber)
                    ParamIndex = .DisplayOrderJct(ColNum).ParamID
                    ColHeading = GetCustomDisplayUnit(ComponentData.JctOutputParams(ParamIndex).UnitType, .DisplayOrderJct(ColNum).OutputDisplayUnits)
                End With
                If Not ParamIndex < 0 Then
                    ColHeadingStr = Non_vbCrLf_String(ComponentData.JctOutputParams(ParamIndex).HeaderNoUnits)
                    ValueStr = FORMOutput.GRDLST_JunctionOutput(0).TextMatrix(RowNum, DisplayNumber)
                    If IsNumeric(ValueStr) Then
                        ColHeadingStr = ColHeadingStr & " = " & FormattedNumber(CDbl(ValueStr), CDbl(ValueStr), CDbl(ValueStr), ComponentData.OutputData.Digits)
                    Else
                        ColHeadingStr = ColHeadingStr & " = " & ValueStr.ToString
                    End If

                    If ComponentData.JctOutputParams(ParamIndex).UsesUnits Then
                        ColHeadingStr = ColHeadingStr & " " & GetCustomDisplayUnit(ComponentData.JctOutputParams(ParamIndex).UnitType, ColHeading)
                    End If
                    DisplayColNum = DisplayColNum + 1
                    OutString(DisplayColNum) = ColHeadingStr
                End If
            Next DisplayNumber
        End If

        ' after placing all the text in the outstring variable, adust length of outstring variable and assign to function value
        Dim JctOutput As List(Of String()) = New List(Of String())
        For i As Integer = 1 To DisplayColNum
            ' Splits at the first "=" and skips the character after it, then trims both parts.
            ' "Pressure = 14.7 psia" becomes "Pressure" and "14.7 psia".
            Dim outArray As String() = {OutString(i).Substring(0, OutString(i).IndexOf("=")).Trim(), OutString(i).Substring(OutString(i).IndexOf("=") + 2).Trim()}
            JctOutput.Add(outArray)
        Next
        Return JctOutput
    End Function

    ''' <summary>
    ''' Turns the selected pipes and annotations a quarter turn about the centre of their combined
    ''' bounding box. Direction 1 runs the menu's right-rotate handler and -1 the left one.
    ''' Afterwards any object pushed past the sheet limits is shifted back as a group, snapping is
    ''' reapplied, and change effects are run.
    ''' </summary>
    Friend Sub RotateObjects(ByRef Direction As Integer)
        Dim OldX1 As Single
        Dim oldX2 As Single
        Dim oldY1 As Single
        Dim oldY2 As Single
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim AnnotationIndex As Integer

        Dim ModelChanged As Boolean
        Dim ModelReSaved As Boolean
        Dim PipeChanged As Boolean
        Dim j As Integer
        Dim PreviousStartDir As HdmObjectDir
        Dim PreviousStopDir As HdmObjectDir
        Dim NewStartDir As HdmObjectDir
        Dim NewStopDir As HdmObjectDir
        Dim Index As Integer
        Dim StoredModelStatusFlag As Boolean
        Dim ArrayPipeIndex As Integer
        Dim ArrayJunctionIndex As Integer
        Dim NumPipePtsToChange As Integer
        Dim ArrayPipeTag As Integer
        Dim NextJctPicID As Integer
        Dim AnnotationArrayIndex As Integer
        Dim NextAnnotationID As Integer
        Dim NumPipeJctsToChange As Integer

        Dim Value As String
        Dim TagNum As Integer
        Dim k As Integer
        Dim XRotated As Single
        Dim YRotated As Single
        Dim XShift As Single
        Dim YShift As Single
        Dim SnapToGrid As Boolean
        Dim TempCursor As System.Windows.Forms.Cursor
        Dim XLessThanZero As Single
        Dim XGreaterThanXMax As Single
        Dim YLessThanZero As Single
        Dim YGreaterThanYMax As Single
        Dim BackupShiftedXLessThan0 As Single
        Dim BackupShiftedXGreaterThanXMax As Single
        Dim BackupShiftedYLessThan0 As Single
        Dim BackupShiftedYGreaterThanYMax As Single
        Dim SheetMaxXWorkspace As Single
        Dim SheetMaxYWorkspace As Single
        Dim RetStr As String
        Dim ObjectCount As Integer


        If EXE_Mode Then On Error Resume Next

        ' Only a quarter turn either way is accepted; any other value returns without changing
        ' anything.
        If Direction <> 1 And Direction <> -1 Then Exit Sub

        ' Rotating needs at least one pipe, or two or more junctions and annotations together. A
        ' single junction or annotation on its own is left as it is.
        If SelectedObjs.NumSelectedPipes = 0 And SelectedObjs.NumSelectedJcts + SelectedObjs.NumSelectedAnnotations <= 1 Then Exit Sub

        Dim CenterMinX_Rot As Single
        Dim CenterMaxX_Rot As Single
        Dim CenterMinY_Rot As Single
        Dim CenterMaxY_Rot As Single
        Dim XCenter_Rot As Single
        Dim YCenter_Rot As Single

        ' Snapping is switched off while coordinates are rewritten and restored at the end. Every
        ' exit path after this point must put it back.
        SnapToGrid = CBool(ComponentData.WorkspacePref.SnapToGrid)
        ComponentData.WorkspacePref.SnapToGrid = 0

        ' The current cursor is saved so it can be restored once the rotation finishes.
        TempCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        '... Fill the clipboard string if any items are selected
        Call BuildClipString(RetStr, ObjectCount)
        ' An empty clipboard string means nothing is selected. Snap is restored and the cursor
        ' reset before leaving, since no undo state was recorded.
        If ObjectCount = 0 Then      '... Nothing selected
            RetStr = ""
            ComponentData.WorkspacePref.SnapToGrid = CInt(SnapToGrid)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        '... Setup undo logic.
        FORMWorkspace.UndoString = RetStr
        ' The clipboard text built before any coordinate changes becomes the undo snapshot, so
        ' undo returns the objects to their unrotated state.
        FORMWorkspace.UndoFlag = editEnum.editGO

        ' Start the min/max at the opposite extremes so the first point compared sets both bounds.
        CenterMinX_Rot = Single.MaxValue
        CenterMaxX_Rot = Single.MinValue
        CenterMinY_Rot = Single.MaxValue
        CenterMaxY_Rot = Single.MinValue
        ' Every vertex of every selected pipe widens the box, not just its endpoints.
        For Index = 1 To SelectedObjs.NumSelectedPipes
            ArrayPipeIndex = SelectedObjs.GetSelectedPipe(Index)
            For k = 1 To PipeObj(ArrayPipeIndex).NumVerticies
                CenterMinX_Rot = Math.Min(CenterMinX_Rot, PipeObj(ArrayPipeIndex).Xwksp(k))
                CenterMaxX_Rot = Math.Max(CenterMaxX_Rot, PipeObj(ArrayPipeIndex).Xwksp(k))
                CenterMinY_Rot = Math.Min(CenterMinY_Rot, PipeObj(ArrayPipeIndex).Ywksp(k))
                CenterMaxY_Rot = Math.Max(CenterMaxY_Rot, PipeObj(ArrayPipeIndex).Ywksp(k))
            Next k
        Next Index
        ' Junctions contribute only their centre points.
        For Index = 1 To SelectedObjs.NumSelectedJcts
            ArrayJunctionIndex = SelectedObjs.GetSelectedJct(Index)
            CenterMinX_Rot = Math.Min(CenterMinX_Rot, JctObj(ArrayJunctionIndex).CenterX)
            CenterMaxX_Rot = Math.Max(CenterMaxX_Rot, JctObj(ArrayJunctionIndex).CenterX)
            CenterMinY_Rot = Math.Min(CenterMinY_Rot, JctObj(ArrayJunctionIndex).CenterY)
            CenterMaxY_Rot = Math.Max(CenterMaxY_Rot, JctObj(ArrayJunctionIndex).CenterY)
        Next Index
        ' Annotations contribute both corners of their box. Their leader line endpoints are not
        ' included in the box.
        For Index = 1 To SelectedObjs.NumSelectedAnnotations
            AnnotationArrayIndex = SelectedObjs.GetSelectedAnnotation(Index)
            With AnnotationMgr(AnnotationArrayIndex)
                CenterMinX_Rot = Math.Min(CenterMinX_Rot, Math.Min(.X1, .X2))
                CenterMaxX_Rot = Math.Max(CenterMaxX_Rot, Math.Max(.X1, .X2))
                CenterMinY_Rot = Math.Min(CenterMinY_Rot, Math.Min(.Y1, .Y2))
                CenterMaxY_Rot = Math.Max(CenterMaxY_Rot, Math.Max(.Y1, .Y2))
            End With
        Next Index

        ' The pivot is the box midpoint. Vertices spanning x 100 to 300 and y 50 to 150 give a
        ' pivot of (200, 100).
        XCenter_Rot = (CenterMinX_Rot + CenterMaxX_Rot) / 2.0!
        YCenter_Rot = (CenterMinY_Rot + CenterMaxY_Rot) / 2.0!
        ' Each overflow amount starts at -1, so it only becomes positive when some rotated point
        ' actually falls outside that edge.
        BackupShiftedXLessThan0 = -1
        BackupShiftedXGreaterThanXMax = -1
        BackupShiftedYLessThan0 = -1
        BackupShiftedYGreaterThanYMax = -1

        For Index = 1 To SelectedObjs.NumSelectedPipes
            ArrayPipeIndex = SelectedObjs.GetSelectedPipe(Index)

            With PipeObj(ArrayPipeIndex)
                NumPipePtsToChange = PipeObj(ArrayPipeIndex).NumVerticies
                For k = 1 To NumPipePtsToChange
                    ' Offset from the pivot, rotated by (x, y) to (-Direction*y, Direction*x).
                    ' With Direction 1, an offset of (3, 1) becomes (-1, 3).
                    XShift = (PipeObj(ArrayPipeIndex).Xwksp(k) - XCenter_Rot)
                    YShift = (PipeObj(ArrayPipeIndex).Ywksp(k) - YCenter_Rot)
                    XRotated = (-((Direction) * YShift))
                    YRotated = ((Direction) * XShift)

                    PipeObj(ArrayPipeIndex).Xwksp(k) = XCenter_Rot + XRotated
                    PipeObj(ArrayPipeIndex).Ywksp(k) = YCenter_Rot + YRotated

                    ' Each edge keeps the largest distance any point overshoots it. One shift
                    ' computed from these amounts later moves the whole group back.
                    If PipeObj(ArrayPipeIndex).Xwksp(k) < 0.0! Then
                        XLessThanZero = Math.Abs(PipeObj(ArrayPipeIndex).Xwksp(k))
                        BackupShiftedXLessThan0 = Maximum(BackupShiftedXLessThan0, XLessThanZero)
                    End If
                    If PipeObj(ArrayPipeIndex).Xwksp(k) > SheetMaxXWorkspace Then
                        XGreaterThanXMax = Math.Abs(PipeObj(ArrayPipeIndex).Xwksp(k) - SheetMaxXWorkspace)
                        BackupShiftedXGreaterThanXMax = Maximum(BackupShiftedXGreaterThanXMax, XGreaterThanXMax)
                    End If
                    If PipeObj(ArrayPipeIndex).Ywksp(k) < 0.0! Then
                        YLessThanZero = Math.Abs(PipeObj(ArrayPipeIndex).Ywksp(k))
                        BackupShiftedYLessThan0 = Maximum(BackupShiftedYLessThan0, YLessThanZero)
                    End If
                    If PipeObj(ArrayPipeIndex).Ywksp(k) > SheetMaxYWorkspace Then
                        YGreaterThanYMax = Math.Abs(PipeObj(ArrayPipeIndex).Ywksp(k) - SheetMaxYWorkspace)
                        BackupShiftedYGreaterThanYMax = Maximum(BackupShiftedYGreaterThanYMax, YGreaterThanYMax)
                    End If

                Next k
            End With
        Next Index

        For Index = 1 To SelectedObjs.NumSelectedJcts
            ArrayJunctionIndex = SelectedObjs.GetSelectedJct(Index)
            With JctObj(ArrayJunctionIndex)
                XRotated = (-((Direction) * YShift))
                YRotated = ((Direction) * XShift)
            End With
        Next Index

        For Index = 1 To SelectedObjs.NumSelectedAnnotations
            AnnotationArrayIndex = SelectedObjs.GetSelectedAnnotation(Index)
            With AnnotationMgr(AnnotationArrayIndex)
                ' Only the box centre is rotated about the pivot. The half-width and half-height
                ' below are reapplied unchanged, so the box moves but keeps its width and height.
                XShift = (Avg_S(.X1, .X2) - XCenter_Rot)
                YShift = (Avg_S(.Y1, .Y2) - YCenter_Rot)
                XRotated = (-((Direction) * YShift))
                YRotated = ((Direction) * XShift)

                ' Half-extents are taken from the box before it is moved, then laid back around
                ' the rotated centre.
                oldX2 = (.X2 - .X1) / 2.0!
                oldY2 = (.Y2 - .Y1) / 2.0!
                .X1 = XCenter_Rot + XRotated - oldX2
                .X2 = XCenter_Rot + XRotated + oldX2
                .Y1 = YCenter_Rot + YRotated - oldY2
                .Y2 = YCenter_Rot + YRotated + oldY2

                ' Leader line endpoints are fully rotated about the pivot with the same
                ' quarter-turn formula. Old coordinates are copied first because each new X
                ' depends on the old Y.
                OldX1 = .LineX1
                oldY1 = .LineY1
                .LineX1 = XCenter_Rot - ((Direction) * (oldY1 - YCenter_Rot))
                .LineY1 = YCenter_Rot + ((Direction) * (OldX1 - XCenter_Rot))
                OldX1 = .LineX2
                oldY1 = .LineY2
                .LineX2 = XCenter_Rot - ((Direction) * (oldY1 - YCenter_Rot))
                .LineY2 = YCenter_Rot + ((Direction) * (OldX1 - XCenter_Rot))

                ' Box and line endpoints add to the same four overflow amounts as the pipe
                ' vertices.
                If .X1 < 0.0! Then
                    XLessThanZero = Math.Abs(.X1)
                    BackupShiftedXLessThan0 = Maximum(BackupShiftedXLessThan0, XLessThanZero)
                End If
                If .X2 > SheetMaxXWorkspace Then
                    XGreaterThanXMax = Math.Abs(.X2 - SheetMaxXWorkspace)
                    BackupShiftedXGreaterThanXMax = Maximum(BackupShiftedXGreaterThanXMax, XGreaterThanXMax)
                End If
                If .Y1 < 0.0! Then
                    YLessThanZero = Math.Abs(.Y1)
                    BackupShiftedYLessThan0 = Maximum(BackupShiftedYLessThan0, YLessThanZero)
                End If
                If .Y2 > SheetMaxYWorkspace Then
                    YGreaterThanYMax = Math.Abs(.Y2 - SheetMaxYWorkspace)
                    BackupShiftedYGreaterThanYMax = Maximum(BackupShiftedYGreaterThanYMax, YGreaterThanYMax)
                End If

                If .LineX1 < 0.0! Then
                    XLessThanZero = Math.Abs(.LineX1)
                    BackupShiftedXLessThan0 = Maximum(BackupShiftedXLessThan0, XLessThanZero)
                End If
                If .LineX2 > SheetMaxXWorkspace Then
                    XGreaterThanXMax = Math.Abs(.LineX2 - SheetMaxXWorkspace)
                    BackupShiftedXGreaterThanXMax = Maximum(BackupShiftedXGreaterThanXMax, XGreaterThanXMax)
                End If
                If .LineY1 < 0.0! Then
                    YLessThanZero = Math.Abs(.LineY1)
                    BackupShiftedYLessThan0 = Maximum(BackupShiftedYLessThan0, YLessThanZero)
                End If
                If .LineY2 > SheetMaxYWorkspace Then
                    YGreaterThanYMax = Math.Abs(.LineY2 - SheetMaxYWorkspace)
                    BackupShiftedYGreaterThanYMax = Maximum(BackupShiftedYGreaterThanYMax, YGreaterThanYMax)
                End If


            End With
        Next Index


        ' One translation is applied to everything: X moves by the left overflow minus the right
        ' overflow, and Y likewise. A side that was never exceeded stays at -1. So lowest X at -5
        ' with nothing else out gives an X shift of 5-(-1)=6 and a Y shift of 0.
        If BackupShiftedXGreaterThanXMax > 0 Or BackupShiftedYGreaterThanYMax > 0 Or BackupShiftedXLessThan0 > 0 Or BackupShiftedYLessThan0 > 0 Then

            For Index = 1 To SelectedObjs.NumSelectedPipes
                ArrayPipeIndex = SelectedObjs.GetSelectedPipe(Index)
                With PipeObj(ArrayPipeIndex)
                    NumPipePtsToChange = PipeObj(ArrayPipeIndex).NumVerticies
                    For k = 1 To NumPipePtsToChange

                        ' Pipe vertices move by the same amount, so the shapes and their relative
                        ' positions stay intact.
                        PipeObj(ArrayPipeIndex).Xwksp(k) = PipeObj(ArrayPipeIndex).Xwksp(k) + BackupShiftedXLessThan0 - BackupShiftedXGreaterThanXMax
                        PipeObj(ArrayPipeIndex).Ywksp(k) = PipeObj(ArrayPipeIndex).Ywksp(k) + BackupShiftedYLessThan0 - BackupShiftedYGreaterThanYMax

                    Next k
                End With
            Next Index

            For Index = 1 To SelectedObjs.NumSelectedJcts
                ArrayJunctionIndex = SelectedObjs.GetSelectedJct(Index)
            Next Index

            For Index = 1 To SelectedObjs.NumSelectedAnnotations
                AnnotationArrayIndex = SelectedObjs.GetSelectedAnnotation(Index)
                With AnnotationMgr(AnnotationArrayIndex)

                    ' Box corners and line endpoints get the identical shift, keeping each
                    ' annotation aligned with the pipes.
                    .X1 = .X1 + BackupShiftedXLessThan0 - BackupShiftedXGreaterThanXMax
                    .X2 = .X2 + BackupShiftedXLessThan0 - BackupShiftedXGreaterThanXMax
                    .Y1 = .Y1 + BackupShiftedYLessThan0 - BackupShiftedYGreaterThanYMax
                    .Y2 = .Y2 + BackupShiftedYLessThan0 - BackupShiftedYGreaterThanYMax

                    .LineX1 = .LineX1 + BackupShiftedXLessThan0 - BackupShiftedXGreaterThanXMax
                    .LineX2 = .LineX2 + BackupShiftedXLessThan0 - BackupShiftedXGreaterThanXMax
                    .LineY1 = .LineY1 + BackupShiftedYLessThan0 - BackupShiftedYGreaterThanYMax
                    .LineY2 = .LineY2 + BackupShiftedYLessThan0 - BackupShiftedYGreaterThanYMax
                End With
            Next Index
        End If

        ' Puts back the snap setting saved at entry before deciding whether to snap.
        ComponentData.WorkspacePref.SnapToGrid = CInt(SnapToGrid)

        ' With snapping on, everything is snapped once after the rotation instead of point by
        ' point while moving.
        If (ComponentData.WorkspacePref.SnapToGrid) Then
            SnapAllPipeAndJunctions(False, True, False, False)
        End If
        ' When junctions are selected, the matching menu rotate handler is called with False:
        ' Right for Direction 1, Left for -1.
        If SelectedObjs.NumSelectedJcts() > 0 Then
            If Direction = 1 Then
                FORMMDI.MNU_ArrangeRotateRight(False)
            Else
                FORMMDI.MNU_ArrangeRotateLeft(False)
            End If
        End If
        ' Index 0 with True is passed to both change-effect routines after all geometry is final.
        Call JctChangeEffect(0, True)
        Call PipeChangeEffect(0, True)

        ' Auto-connect runs only while the object-status view button is pressed.
        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then AutoConnectAll(True, False)
        ' The model is marked changed, then the edit menus are refreshed so undo reflects the new
        ' snapshot.
        SetModelStatus(False, False, True)
        UpdateEditMenus()
        ' Restores the cursor saved at entry on the normal exit path.
        System.Windows.Forms.Cursor.Current = TempCursor
        Exit Sub
    End Sub

    ''' <summary>
    ''' Produces two line segments, A and B, each running from near the first junction's centre to
    ''' near the second's. They are offset 2 units to either side so they draw as a parallel pair.
    ''' The results come back through the ByRef X and Y arguments.
    ''' </summary>
    Friend Sub GetHexThermalLinkGraphicLineEndPoints(ByRef FirstJctIndex As Integer, ByRef SecondJctIndex As Integer, ByRef X1A As Single, ByRef X2A As Single, ByRef Y1A As Single, ByRef Y2A As Single, ByRef X1B As Single, ByRef X2B As Single, ByRef Y1B As Single, ByRef Y2B As Single)
        Dim JctOneX As Single
        Dim JctOneY As Single
        Dim JctTwoX As Single
        Dim JctTwoY As Single
        Dim JctOneRadius As Single
        Dim JctTwoRadius As Single
        Dim DeltaJctX As Single
        Dim DeltaJctY As Single
        Dim Theta As Double
        Dim LineXGap As Single
        Dim LineYGap As Single

        JctOneX = JctObj(FirstJctIndex).CenterX
        JctOneY = JctObj(FirstJctIndex).CenterY
        JctTwoX = JctObj(SecondJctIndex).CenterX
        JctTwoY = JctObj(SecondJctIndex).CenterY
        ' Fixed offset in workspace units on each axis, so the two lines sit 4 units apart along
        ' each offset axis.
        LineXGap = 2.0!
        LineYGap = 2.0!
        ' Vertical link: offset sideways in X only. Coincident centres also land here, giving two
        ' zero-length segments.
        If JctOneX = JctTwoX Then
            X1A = JctOneX - LineXGap
            X1B = JctOneX + LineXGap
            X2A = JctTwoX - LineXGap
            X2B = JctTwoX + LineXGap
            Y1A = JctOneY
            Y1B = JctOneY
            Y2A = JctTwoY
            Y2B = JctTwoY
        ElseIf JctOneY = JctTwoY Then
            Y1A = JctOneY - LineYGap
            Y1B = JctOneY + LineYGap
            Y2A = JctTwoY - LineYGap
            Y2B = JctTwoY + LineYGap
            X1A = JctOneX
            X1B = JctOneX
            X2A = JctTwoX
            X2B = JctTwoX
        ElseIf JctOneX < JctTwoX And JctOneY < JctTwoY Then
            X1A = JctOneX - LineXGap
            X1B = JctOneX + LineXGap
            X2A = JctTwoX - LineXGap
            X2B = JctTwoX + LineXGap
            Y1A = JctOneY + LineYGap
            Y1B = JctOneY - LineYGap
            Y2A = JctTwoY + LineYGap
            Y2B = JctTwoY - LineYGap
        ElseIf JctOneX < JctTwoX And JctOneY > JctTwoY Then
            X1A = JctOneX - LineXGap
            X1B = JctOneX + LineXGap
            X2A = JctTwoX - LineXGap
            X2B = JctTwoX + LineXGap
            Y1A = JctOneY - LineYGap
            Y1B = JctOneY + LineYGap
            Y2A = JctTwoY - LineYGap
            Y2B = JctTwoY + LineYGap
        ElseIf JctOneX > JctTwoX And JctOneY < JctTwoY Then
            X1A = JctOneX - LineXGap
            X1B = JctOneX + LineXGap
            X2A = JctTwoX - LineXGap
            X2B = JctTwoX + LineXGap
            Y1A = JctOneY - LineYGap
            Y1B = JctOneY + LineYGap
            Y2A = JctTwoY - LineYGap
            Y2B = JctTwoY + LineYGap
        ElseIf JctOneX > JctTwoX And JctOneY > JctTwoY Then
            X1A = JctOneX - LineXGap
            X1B = JctOneX + LineXGap
            X2A = JctTwoX - LineXGap
            X2B = JctTwoX + LineXGap
            Y1A = JctOneY + LineYGap
            Y1B = JctOneY - LineYGap
            Y2A = JctTwoY + LineYGap
            Y2B = JctTwoY - LineYGap
        End If
    End Sub

    ''' <summary>
    ''' Saves the show-grid preference and applies it to the workspace diagram, then copies every
    ''' grid setting to the visual diagram so both look the same.
    ''' </summary>
    Friend Sub SetShowGrid(ByVal State As Boolean, Optional ByRef UpdateWorkspaceFlag As Boolean = True)
        ComponentData.WorkspacePref.ShowGrid = State

        ' Grid.Visible stays True; showing or hiding is done through GridStyle, with None used to
        ' hide.
        FORMWorkspace.DiagramWS.Grid.Visible = True
        FORMWorkspace.DiagramWS.RENVEVIAGridLineColor = ComponentData.WorkspacePref.GridColor
        If State = True Then
            ' A line style of -1 means none was chosen, so it is set to 0 and drawn with solid
            ' lines. Other values are handed straight to GridStyle.
            If ComponentData.WorkspacePref.GridLineStyle = -1 Then
                ComponentData.WorkspacePref.GridLineStyle = 0
                FORMWorkspace.DiagramWS.GridStyle = GoViewGridStyle.Line
            Else
                FORMWorkspace.DiagramWS.GridStyle = ComponentData.WorkspacePref.GridLineStyle
            End If
        Else
            FORMWorkspace.DiagramWS.GridStyle = GoViewGridStyle.None
        End If

        FORMMenus.tb_Arrange_ShowGrid.Checked = State
        ' Only when shown are a negative line style and a non-positive size index corrected, to 0
        ' and 2.
        If ComponentData.WorkspacePref.ShowGrid = True Then
            If ComponentData.WorkspacePref.GridLineStyle < 0 Then ComponentData.WorkspacePref.GridLineStyle = 0
            If ComponentData.WorkspacePref.GridSizeIndex <= 0 Then ComponentData.WorkspacePref.GridSizeIndex = 2
        End If
        'do same for VR workspace
        FORMVisual.DiagramVR.RENVEVIAGridLineColor = FORMWorkspace.DiagramWS.RENVEVIAGridLineColor
        ' These copies come after the workspace settings above, so the visual diagram receives the
        ' values just applied.
        FORMVisual.DiagramVR.GridStyle = FORMWorkspace.DiagramWS.GridStyle
        FORMVisual.DiagramVR.GridCellSize = FORMWorkspace.DiagramWS.GridCellSize
        FORMVisual.DiagramVR.GridCellSizeHeight = FORMWorkspace.DiagramWS.GridCellSizeHeight
        FORMVisual.DiagramVR.GridCellSizeWidth = FORMWorkspace.DiagramWS.GridCellSizeWidth
        FORMVisual.DiagramVR.GridLineColor = FORMWorkspace.DiagramWS.GridLineColor
        FORMVisual.DiagramVR.GridLineDashPattern = FORMWorkspace.DiagramWS.GridLineDashPattern
        FORMVisual.DiagramVR.GridLineDashStyle = FORMWorkspace.DiagramWS.GridLineDashStyle
        FORMVisual.DiagramVR.GridLineWidth = FORMWorkspace.DiagramWS.GridLineWidth
        FORMVisual.DiagramVR.GridMajorLineColor = FORMWorkspace.DiagramWS.GridMajorLineColor
        FORMVisual.DiagramVR.GridMajorLineDashPattern = FORMWorkspace.DiagramWS.GridMajorLineDashPattern
        FORMVisual.DiagramVR.GridMajorLineDashStyle = FORMWorkspace.DiagramWS.GridMajorLineDashStyle
        FORMVisual.DiagramVR.GridMajorLineFrequency = FORMWorkspace.DiagramWS.GridMajorLineFrequency
        FORMVisual.DiagramVR.GridMajorLineWidth = FORMWorkspace.DiagramWS.GridMajorLineWidth
    End Sub
    ''' <summary>
    ''' True as soon as one pipe in the chosen set reports itself as not orthogonal; False when none
    ''' do or the set is empty.
    ''' </summary>
    Friend Function NonOrthogonalPipesExist(Optional ByRef ChangedSelectedOnly As Boolean = False) As Boolean
        Dim NumSelectedPipes As Integer
        Dim PipeArray(1) As Integer
        Dim Index As Integer
        Dim PipeIndex As Integer

        If EXE_Mode Then On Error Resume Next

        NonOrthogonalPipesExist = False

        '... Fill the list of pipes.
        If ChangedSelectedOnly Then
            ' ChangedSelectedOnly limits the check to pipes selected in the workspace; otherwise
            ' every pipe is checked.
            FillPipeArray(ObjSelectEnum.ObjSelectWorkspaceSelected, PipeArray, NumSelectedPipes, False, -1)
        Else
            FillPipeArray(ObjSelectEnum.ObjSelectAll, PipeArray, NumSelectedPipes, False, -1)
        End If

        '... If pipes were found, continue.
        For Index = 1 To NumSelectedPipes
            PipeIndex = PipeArray(Index)
            ' Stops at the first non-orthogonal pipe, since one is enough to decide the result.
            If PipeObj(PipeIndex).IsPipeOrthogonal = False Then
                NonOrthogonalPipesExist = True
                Exit For
            End If
        Next Index
        Exit Function
    End Function
    ''' <summary>
    ''' Opens the join dialog modally over the main window with a new JoinManager, then disposes the
    ''' form once it closes.
    ''' </summary>
    Friend Sub JoinSelectedPipesAndJcts()
        Try
            Dim objJoinPipes As New JoinPipes.JoinManager
            Dim FormJoinPipes As JoinPipes_Form
            FormJoinPipes = New JoinPipes_Form(objJoinPipes, False)
            ' ShowDialog blocks until the user closes the dialog, so Dispose runs only afterwards.
            FormJoinPipes.ShowDialog(FORMMDI)
            FormJoinPipes.Dispose()
        Catch ex As Exception
            ' In debug builds the assert stops here first. In every build the selection is then
            ' cleared and the error is shown to the user.
            Debug.Assert(False)
            SelectedObjs.ClearAllSelections()
            ShowMessage(ex, Nothing, "An error occurred while attempting to join pipes.")
        End Try
    End Sub

    Friend Function LumpPipesCount() As Integer
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the token for this object, "P" plus the tag for a pipe and "J" plus the tag for
    ''' anything else, and reports whether the closed-by string contains it.
    ''' </summary>
    Friend Function IsObjClosedByItself(ByVal ObjType As objtypesEnum, ByVal ObjTag As Integer, ByVal LocalClosedByString As String) As Boolean
        Dim IDString As String
        If ObjType = objtypesEnum.objtypePipe Then
            ' Pipe tag 12 gives "P12". The same tag for a junction gives "J12", so pipes and
            ' junctions with equal tags stay distinct.
            IDString = "P" & ToSTR(ObjTag)
        Else
            IDString = "J" & ToSTR(ObjTag)
        End If
        ' The result of ClosedByTagHasToken is returned unchanged.
        If ClosedByTagHasToken(LocalClosedByString, IDString) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' After an arrow-key move, records an undo point, then walks the diagram selection. Junctions
    ''' and pipes it finds have their change effects applied, and the selection count is refreshed.
    ''' </summary>
    Public Sub SelectionMoved(ByVal Diagram As AFTDiagram)
        'This subrutine is called after the selection is moved with the arrow keys

        ' Save a valid place to undo to
        Dim En As GoCollectionEnumerator
        Dim Index As Integer = 0
        Dim JctIndex As Integer
        Dim StoredModelFlag As Boolean = False
        Dim AtLeastOneObjectMoved As Boolean = False


        ' Called before any per-object updates so the undo point reflects the moved-from state.
        ModelChangeEffect(JctIndex, StoredModelFlag, AtLeastOneObjectMoved)
        En = CType(Diagram.Selection, GoCollection).GetEnumerator
        ' Loops Count times, calling MoveNext once per pass, so each selected item is visited
        ' exactly once.
        For Index = 0 To CType(Diagram.Selection, GoCollection).Count - 1
            En.MoveNext()
            Select Case True
                ' A junction's image may be selected instead of the junction itself, so its parent
                ' junction view is used.
                Case TypeOf En.Current Is AFTDiagramImage
                    ' With snapping on, a junction that landed on another junction is moved off it
                    ' before its change effect runs.
                    If WorkspacePref.SnapToGrid <> 0 Then
                        MoveJunctionOffAJunction(CType(En.Current, AFTDiagramImage).Parent, Diagram, False)
                    End If
                    With CType(En.Current.Parent, AFTView_Junction).AFTJunction
                        JctIndex = .JctIndex
                        ' The index is passed in and then written back to the junction after the
                        ' call.
                        Call JctChangeEffect(JctIndex, True)
                        .JctIndex = JctIndex
                    End With
                Case TypeOf En.Current Is AFTView_Junction
                    If WorkspacePref.SnapToGrid <> 0 Then
                        MoveJunctionOffAJunction(En.Current, Diagram, False)
                    End If
                    With CType(En.Current, AFTView_Junction).AFTJunction
                        JctIndex = .JctIndex
                        Call JctChangeEffect(JctIndex, True)
                        .JctIndex = JctIndex
                    End With
                ' Pipes need only their change effect, looked up by PipeIndex; other selected item
                ' types are ignored.
                Case TypeOf En.Current Is AFTView_Pipe
                    Call PipeChangeEffect(CType(En.Current, AFTView_Pipe).AFTPipe.PipeIndex, True)
            End Select

        Next Index

        ' Refreshes the selection count display once every moved object has been processed.
        FORMWorkspace.UpdateSelectionCount(True, True)
    End Sub

End Module
