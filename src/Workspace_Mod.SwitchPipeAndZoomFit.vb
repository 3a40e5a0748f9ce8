Option Compare Text

Imports AFTCalcDotNet
Imports AFTFME
Imports CodeBase.CommonDrawing
Imports CodeBase.DisplayDataClass
Imports CodeBase.GlobalDeclarations
Imports CodeBase.LicenseManagement
Imports CodeBase.TankDesignEquipment_Mod
Imports CodeBase.VisualReportConstants
Imports CodeBase.Workspace_Routines_Module
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports EGIS.ShapeFileLib
Imports System.Configuration
Imports System.ComponentModel
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Win32
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports System.ServiceModel.Security
Imports System.Runtime.InteropServices

Partial Module Workspace_Mod

#Region "Switch Pipes From Global SwitchPipe - Used for Dupes as well"

    ''' <summary>
    ''' Removes pipe p from the model and re-indexes the pipe that takes its slot.
    ''' NeedToResetConditions is overwritten by SetConnectedJcts and then OR-ed with each junction's
    ''' RemovePipe result, so any nonzero part asks the caller to reset conditions.
    ''' </summary>
    Friend Sub SwitchAndDelPipe(ByRef p As Integer, ByRef NeedToResetConditions As Integer, Optional ByVal RemoveGoPipe As Boolean = True)
        Dim iSwitch As Integer
        Dim iType As Integer, iNew As Integer
        Dim uct As Integer, dct As Integer
        Dim jnum As Integer
        Dim SkipDelete As Boolean

        With PipeObj(p) 'Fake With - EasySQL Block replacement start.
            'Detect and remove the existing graph of the pipe ahead of moving to new upstream and downstream junctions
            ' ------------------------------------------------------------------------------------
            SkipDelete = False
            ' A pipe with no GoPipe, or whose GoPipe is no longer in a document, has no graph to
            ' remove. Any exception from the removal is swallowed so the model-side deletion still
            ' runs.
            Try
                If PipeObj(p).GoPipe Is Nothing Then
                    SkipDelete = True
                ElseIf PipeObj(p).GoPipe.Document Is Nothing Then
                    SkipDelete = True
                End If
                If Not (SkipDelete) Then
                    If RemoveGoPipe Then
                        PipeObj(p).GoPipe.Document.Remove(PipeObj(p).GoPipe)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' ------------------------------------------------------------------------------------

            FORMWorkspace.WorkspacePipeIndex = p
            NeedToResetConditions = .SetConnectedJcts(True)

            'Set the Upstrm Junction's Pipe to 0.
            If .UpstreamJctIndex > 0 Then
                ' The sign of the pipe number tells the junction which end is being detached:
                ' negative for the upstream junction, positive for the downstream one.
                iType = JctObj(.UpstreamJctIndex).RemovePipe(-.Number)
                NeedToResetConditions = NeedToResetConditions Or iType
            End If
            If .DownstreamJctIndex > 0 Then
                iType = JctObj(.DownstreamJctIndex).RemovePipe(.Number)
                'Set the Downstrm Junction's Pipe to 0.
                NeedToResetConditions = NeedToResetConditions Or iType
            End If
            ' Any special condition on the deleted pipe forces a reset, whatever the junctions
            ' returned.
            If .SpecialCondition > 0 Then NeedToResetConditions = True

        End With

        ' Label, group, tag and scenario clean-up must run before the swap below, because they
        ' read PipeObj(p).Number, which still belongs to the deleted pipe only at this point.
        SwitchAndDeleteLabel(-p)
        ComponentData.WkspGroups.UpdateGroupsOnPipeJctDelete(ComponentData.objtypesEnum.objtypePipe, PipeObj(p).Number, p)
        ComponentData.PipeTagRegister.DeleteTag(PipeObj(p).Number, ComponentData.ScenarioMgr.CurrentPathName, True)
        ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).RemoveScenarioJctPipe(ComponentData.objtypesEnum.objtypePipe, PipeObj(p).Number)
        ComponentData.ScenarioMgr.RemoveChildrenTags(ComponentData.objtypesEnum.objtypePipe, ComponentData.ScenarioMgr.CurrentPathName, PipeObj(p).Number)

        ' Deletion is swap-with-last: the last pipe moves into slot p and the array shrinks by
        ' one, so pipe order is not preserved. For example, with MaxPipeIndex = 5 and p = 2, the
        ' pipe from slot 5 becomes slot 2 and the array ends at 4. When p is already the last
        ' slot, the pipe is simply cleared.
        PipeObj(p) = PipeObj(MaxPipeIndex)
        PipeObj(p).PipeIndex = p
        PipeObj(MaxPipeIndex) = Nothing
        MaxPipeIndex = MaxPipeIndex - 1
        ' ReDim Preserve keeps slot 0, so the upper bound always equals MaxPipeIndex.
        ReDim Preserve PipeObj(MaxPipeIndex)

        ' Skipped when the deleted pipe was the last one, since then no pipe moved.
        If MaxPipeIndex > 0 And p <= MaxPipeIndex Then
            ComponentData.PipeTagRegister.UpdateTagIndexMap(PipeObj(p).Number, p)
        End If

        'Update the Upstream and Downstream pipes of the NEW pipe in the pipe's junction arrays
        If p <= MaxPipeIndex Then
            ' The junctions at both ends of the moved pipe still store its old slot (the old
            ' MaxPipeIndex), so each one's entry is rewritten to p. A zero from JctIndexFromTag or
            ' PipeConnectedAt means no such junction or connection, and that end is left alone.
            With PipeObj(p)
                uct = .UpstreamJctLabel 'Get the NEW Upstream Junction Label of the switched pipe.
                dct = .DownstreamJctLabel 'Get the NEW Downstream Junction Label of the switched pipe
                'Upstream Junction First
                iSwitch = JctIndexFromTag((uct))
                If iSwitch > 0 Then
                    jnum = JctObj(iSwitch).PipeConnectedAt(.Number)
                    If jnum > 0 Then
                        JctObj(iSwitch).PipeIndex(jnum) = p
                    End If
                End If
                'Now the Downstream Junction
                iSwitch = JctIndexFromTag((dct))
                If iSwitch > 0 Then
                    jnum = JctObj(iSwitch).PipeConnectedAt(.Number)
                    If jnum > 0 Then
                        JctObj(iSwitch).PipeIndex(jnum) = p
                    End If
                End If
            End With
        End If
        ' The stored diameter range may have included the deleted pipe, so it is flagged for
        ' recalculation.
        WorkspacePref.MaxMinDiaDirty = True
    End Sub
#End Region

    Private Function TopWorkWindowHeight() As Single
        Dim CaptionHeight As Integer
        Dim BorderHeight As Integer
        Return CaptionHeight + BorderHeight
    End Function

    Private Sub UnloadWrkspc()
        'Destroy Variables previously declared in LoadWrkspace module
        MaxImageIndex = 0
        MaxWSLabelIndex = 0
    End Sub

    Private Sub UpdateAllPipeLabels()
        'Check to see if the pipes are selected before refreshing the view.
        'If not, refresh the view before turning the color to white so they
        'don't stay red.  If they are selected, don't refresh and turn them
        'white.
        Dim P As Integer

        For P = 1 To MaxPipeIndex
            PipeObj(P).UpdateLabel(True)
            If Not PipeObj(P).Selected Then
                ' Only unselected pipes get their colour reset, so selected pipes keep their
                ' highlight. Every pipe from 1 to MaxPipeIndex must have a GoPipe here.
                PipeObj(P).GoPipe.InvalidateViewsResetColor()
            End If
        Next P
    End Sub

    'Put code here to reduce duplication
    Friend Sub ChangeWorkspaceCenter(Optional ByRef TypeFlag As ObjSelectEnum = ObjSelectEnum.ObjSelectWorkspaceSelected)
        'Centers the workspace based on whether objects are selected
        If TypeFlag = ObjSelectEnum.ObjSelectWorkspaceSelected Then
            ' Acts only for the selected-objects flag: it centres on the selection without
            ' changing the zoom. Other flags do nothing.
            FORMWorkspace.DiagramWS.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.SelectionNoRescale, New Point(0, 0))
        End If
    End Sub

    Friend Function ZoomFitToWorkspace() As Integer 'long
        'This function sets things up to use the new Scale() function around the center of the
        'component.

        'We want all components to exist in the current workspace window.

        Dim JctNum As Integer
        Dim PpNum As Integer
        Dim label As Integer
        Dim I As Integer
        Dim OK As Boolean
        Dim OK2 As Boolean
        Dim ExtentTop As Single
        Dim ExtentLeft As Single
        Dim ExtentRight As Single
        Dim ExtentBottom As Single
        Dim HtgScale As Single
        Dim WidScale As Single
        Dim WorkHeight As Single
        Dim WorkWidth As Single

        Dim PpLst(1) As Integer
        Dim JcLst(1) As Integer
        Dim AnnotLst(1) As Integer
        Dim MaxPpIndex As Integer
        Dim MaxJcIndex As Integer
        Dim MaxAnnotIndex As Integer

        ZoomFitToWorkspace = 100

        ' An empty model returns 100 without querying any object lists.
        If (MaxPipeIndex + MaxJctIndex + ComponentData.AnnotationMgr.NumAnnotations) = 0 Then
            Exit Function
        End If

        'Get starting values for bounding (extent) rectangle
        'Pipes:
        OK = False : OK2 = False
        Call FillPipeArray(ObjSelectEnum.ObjSelectWorkspaceVisible, PpLst, MaxPpIndex, OK2, -1)

        'Junctions:
        OK = False : OK2 = False
        Call FillJctArray(ObjSelectEnum.ObjSelectWorkspaceVisible, JcLst, MaxJcIndex, OK2, -1)

        'Annotations:
        Call FillAnnotArray(ObjSelectEnum.ObjSelectWorkspaceVisible, AnnotLst, MaxAnnotIndex)

        'Getting the workspace height
        WorkHeight = FORMWorkspace.Height
        WorkWidth = FORMWorkspace.Width

        'Apply the zoom ratio as long as we don't exceed the extent, then return.
        'This function returns integer percent of scale to be applied using the Scale function.
        If Not (ExtentRight = ExtentLeft) Then
            ' A zero-span extent leaves its scale factor at 0 instead of dividing by zero.
            WidScale = (WorkWidth / (ExtentRight - ExtentLeft))
        End If
        If Not (ExtentBottom = ExtentTop) Then
            HtgScale = (WorkHeight / (ExtentBottom - ExtentTop))
        End If

        ' Use the smaller scaling factor. This will make the result fit in the
        ' non-scaling dimension and not the negitively scaled direction
        ' Reduced to .95 of calculated size since the upper part of the image contains
        ' the workspace window caption area which does not get scaled.

        If WidScale < HtgScale Then
            ' The returned percent is 100 × the smaller scale × 0.95. For example, WidScale 1.5
            ' and HtgScale 2.0 give 142.5, which CInt rounds to even, 142. When the two scales are
            ' equal, the height scale is used.
            ZoomFitToWorkspace = CInt((100 * WidScale) * 0.95)
        Else
            ZoomFitToWorkspace = CInt((100 * HtgScale) * 0.95)
        End If

        'Limit highest and lowest magnification
        If ZoomFitToWorkspace > 200 Then ZoomFitToWorkspace = 200
        ' The result is always between 2 and 200 percent.
        If ZoomFitToWorkspace < 2 Then ZoomFitToWorkspace = 2

    End Function

    ''' <summary>
    ''' Same computation as ZoomFitToWorkspace, but the objects are chosen by visual-report
    ''' visibility and sized against FORMVisual's width and height.
    ''' </summary>
    Friend Function ZoomFitToVR() As Integer 'long
        'This function sets things up to use the new Scale() function around the center of the
        'component.

        'We want all components to exist in the current visual report.

        Dim JctNum As Integer
        Dim PpNum As Integer
        Dim label As Integer
        Dim I As Integer
        Dim OK As Boolean
        Dim OK2 As Boolean
        Dim ExtentTop As Single
        Dim ExtentLeft As Single
        Dim ExtentRight As Single
        Dim ExtentBottom As Single
        Dim HtgScale As Single
        Dim WidScale As Single
        Dim WorkHeight As Single
        Dim WorkWidth As Single


        Dim PpLst(1) As Integer
        Dim JcLst(1) As Integer
        Dim AnnotLst(1) As Integer
        Dim MaxPpIndex As Integer
        Dim MaxJcIndex As Integer
        Dim MaxAnnotIndex As Integer

        ZoomFitToVR = 100

        If (MaxPipeIndex + MaxJctIndex + ComponentData.AnnotationMgr.NumAnnotations) = 0 Then
            Exit Function
        End If

        'Get starting values for bounding (extent) rectangle
        'Pipes:
        OK = False : OK2 = False
        Call FillPipeArray(ObjSelectEnum.ObjSelectVisualReportVisible, PpLst, MaxPpIndex, OK2, -1)

        'Junctions:
        OK = False : OK2 = False
        Call FillJctArray(ObjSelectEnum.ObjSelectVisualReportVisible, JcLst, MaxJcIndex, OK2, -1)

        'Annotations:
        Call FillAnnotArray(ObjSelectEnum.ObjSelectVisualReportVisible, AnnotLst, MaxAnnotIndex)

        WorkHeight = FORMVisual.Height
        WorkWidth = FORMVisual.Width

        'Apply the zoom ratio as long as we don't exceed the extent, then return.
        'This function returns integer percent of scale to be applied using the Scale function.
        If Not (ExtentRight = ExtentLeft) Then
            WidScale = (WorkWidth / (ExtentRight - ExtentLeft))
        End If
        If Not (ExtentBottom = ExtentTop) Then
            HtgScale = (WorkHeight / (ExtentBottom - ExtentTop))
        End If

        ' Use the smaller scaling factor. This will make the result fit in the
        ' non-scaling dimension and not the negitively scaled direction
        ' Reduced to .95 of calculated size to make VR find work better.
        If WidScale < HtgScale Then
            ZoomFitToVR = CInt((100 * WidScale) * 0.95)
        Else
            ZoomFitToVR = CInt((100 * HtgScale) * 0.95)
        End If

        'Limit highest and lowest magnification
        If ZoomFitToVR > 200 Then ZoomFitToVR = 200
        If ZoomFitToVR < 2 Then ZoomFitToVR = 2
    End Function

    ''' <summary>
    ''' Resets every pipe's initial flow and every junction's initial pressure and temperature to 0
    ''' with units "None". The user's special conditions are copied into the solver fields.
    ''' </summary>
    Friend Sub ClearInitial()
        ' Purpose: Clear the initial conditions from the pipes
        ' Entry:   None
        ' Alerts   None
        ' Exit:    None

        Dim PpNum As Integer
        Dim JctNum As Integer
        Dim HasControlValve, RetValue As Integer

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' HasControlValve is an Integer: assigning True stores -1, and the If below tests for
        ' nonzero.
        HasControlValve = 0

        For PpNum = 1 To MaxPipeIndex

            With PipeObj(PpNum) 'Fake With - EasySQL Block replacement start

                .InitialFlow = 0
                .InitialFlowUnits = "None"
                .SpecialConditionSolver = .SpecialCondition

            End With

        Next

        For JctNum = 1 To MaxJctIndex

            With JctObj(JctNum) 'Fake With - EasySQL Block replacement start

                .InitialPressure = 0
                .InitialPressureUnits = "None"
                .InitialTemperature = 0
                .InitialTemperatureUnits = "None"
                ' Control and check valves start closed, relief valves start locked, and pumps and
                ' sprayers start in the closed state. Each one's status is set to OK so the solver
                ' starts from one known state.
                If .JctType = JunctionType.Valve Then
                    .JControlValve.ValveState = SolverValveVars.ValveClosed 'This tells solver routine to set status to closed and wait
                    .ModelStatus = ModelStatusEnum.intStatusOK
                    HasControlValve = True
                ElseIf .JctType = JunctionType.CheckValve Then
                    .JCheckValve.ValveState = SolverValveVars.ValveClosed
                    .ModelStatus = ModelStatusEnum.intStatusOK
                    HasControlValve = True
                ElseIf .JctType = JunctionType.PRValve Then
                    .JReliefValve.ValveState = SolverValveVars.ValveLocked 'tell solver relief is initially closed my setting to locked
                    .ModelStatus = ModelStatusEnum.intStatusOK
                    HasControlValve = True
                ElseIf .JctType = JunctionType.TankPump Then
                    .JPump.PumpState = SolverValveVars.ValveClosed
                    .ModelStatus = ModelStatusEnum.intStatusOK
                    HasControlValve = True
                ElseIf .JctType = JunctionType.Sprayer Then
                    .JSpray.FlowState = SolverValveVars.ValveClosed
                    .ModelStatus = ModelStatusEnum.intStatusOK
                    HasControlValve = True
                End If

                .SpecialConditionSolver = .SpecialCondition

            End With

        Next

        ' SetModelStatus runs only when at least one valve, pump or sprayer was reset.
        If HasControlValve Then SetModelStatus(False)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Friend Function CMDialogErrorCheck(ByRef Err_Code As Integer) As String
        'Alerts: Error feedback
        'Parameters: integer Error Code number

        'Comments:  Controls which error will be shown to the user.
        Select Case Err_Code

            Case Else
                Return ("Unknown error (" & ToSTR(Err_Code) & ").")

        End Select

    End Function

    Friend Function ComposeJctInfoString(ByRef jct As Integer) As String
        ' Error suppression applies only in EXE_Mode; otherwise errors reach the caller.
        If EXE_Mode Then On Error Resume Next

        With JctObj(jct) 'Fake With - EasySQL Block replacement start.
            ' Field order is index, number, X, Y, type, locked, elevation, units.
            ' DecomposeJctInfoString reads the first five fields in this same order, so the two
            ' must change together.
            ComposeJctInfoString = ToSTR(jct)
            ComposeJctInfoString = ComposeJctInfoString & "," & ToSTR(.Number)
            ComposeJctInfoString = ComposeJctInfoString & "," & ToSTR(.CenterX)
            ComposeJctInfoString = ComposeJctInfoString & "," & ToSTR(.CenterY)
            ComposeJctInfoString = ComposeJctInfoString & "," & ToSTR(.JctType)
            ComposeJctInfoString = ComposeJctInfoString & "," & ToSTR(.Locked)
            ComposeJctInfoString = ComposeJctInfoString & "," & ToSTR(.Elevation)
            ComposeJctInfoString = ComposeJctInfoString & "," & .ElevationUnits
        End With
    End Function

    Friend Function ComposePipeInfoString(ByRef Pipe As Integer) As String
        Dim I As Integer

        If EXE_Mode Then On Error Resume Next
        With PipeObj(Pipe)
            ' Str reserves a sign position, so a non-negative index starts with a space. The
            ' layout is index, number, vertex count, then one X,Y pair per vertex: for example "
            ' 2,7,2,x1,y1,x2,y2".
            ComposePipeInfoString = Str(Pipe)
            ComposePipeInfoString = ComposePipeInfoString & "," + ToSTR(.Number)
            ComposePipeInfoString = ComposePipeInfoString & "," & ToSTR(.NumVerticies)
            For I = 1 To .NumVerticies
                ComposePipeInfoString = ComposePipeInfoString & "," & ToSTR(.Xwksp(I))
                ComposePipeInfoString = ComposePipeInfoString & "," & ToSTR(.Ywksp(I))
            Next I
        End With
    End Function

    Private Sub ConnectObjAfterDup(ByRef OldJunctionNumber() As Integer, ByVal OldNumJcts As Integer, ByRef OldPipeNumber() As Integer, ByVal OldNumPipes As Integer, Optional ByVal FromDupSpecial As Boolean = False)
        'Alerts: None
        'Parameters: Number before duplication and count of duplicates
        'Comments:  Uses mapping array to reconnect the objects.

        'Loops start at OldNumJcts + 1 and OldNumPipes + 1 to skip original objects
        '           to speed up connections.  Also OldPipe arrays are passed from Dup Special
        Dim JDup(3) As Integer
        Dim pDup As Integer
        Dim I As Integer, J As Integer
        Dim JIndex As Integer
        Dim PIndex As Integer
        Dim Jtag As Integer
        Dim Ptag As Integer
        Dim NumConnected As Integer
        Dim OK As Boolean
        Dim ReadJctType As Integer
        Dim DummyPipeHasJ As Boolean, DummyPipeNumber As Integer, DummyPipeCaption As Integer, DummyPipeNumVert As Integer, DummyPipeXVert() As Single, DummyPipeYVert() As Single
        Dim jNum, jctIdx As Integer

        If EXE_Mode Then On Error Resume Next

        ' Both tag-to-index maps are reset before any JctIndexFromTag lookup below.
        ComponentData.JctTagRegister.ResetTagIndexMap()
        ComponentData.PipeTagRegister.ResetTagIndexMap()

        ' Only the duplicates, at indices after OldNumJcts, are reconnected. The originals keep
        ' their existing connections.
        For J = OldNumJcts + 1 To MaxJctIndex
            'Start off with all three pipes
            'Restart at each junction
            'Cycle through old pipes for a match
            'If no match use old pipe
            'pass pipes to reorder pipes
            If JctObj(J).JctType = JunctionType.Jct3Way Or JctObj(J).JctType = JunctionType.CollapsedValve Then
                For I = 1 To 3
                    ' Pipe numbers come from the original junction the duplicate was made from, or
                    ' from the duplicate itself if the original is not found.
                    JIndex = JctIndexFromTag((OldJunctionNumber(J)))
                    If JIndex > 0 Then
                        JDup(I) = JctObj(JIndex).PipeNumber(I)
                    Else
                        JDup(I) = JctObj(J).PipeNumber(I)
                    End If
                    For pDup = OldNumPipes + 1 To MaxPipeIndex
                        ' Duplicate pipes are matched on absolute number, and the original sign is
                        ' kept. For example, an original -4 whose duplicate pipe had old number 4
                        ' and now has number 9 becomes -9. A pipe with no duplicate keeps its old
                        ' number.
                        If Math.Abs(JDup(I)) = Math.Abs(OldPipeNumber(pDup)) Then
                            JDup(I) = PipeObj(pDup).Number * Math.Sign(JDup(I))
                            Exit For
                        End If
                    Next pDup
                Next I
                NumConnected = JctObj(J).SetConnectedPipes(True)

                DummyPipeHasJ = JctObj(J).ReorderPipes(3, JDup)
            ElseIf JctObj(J).SpecificJunctionType.JctHasPipeValues Then
                JIndex = JctIndexFromTag((OldJunctionNumber(J)))
                ' Slot 0 of JctObj is used as scratch: it is destroyed, recreated with this
                ' junction's type and filled with a copy of junction J before the pipe values are
                ' reset.
                DestroyJctObject(0, False, Jtag)
                CreateJctObject("", 0, JctObj(J).JctType, False, Jtag)
                JctObj(0).CopyMeFrom(JctObj(J), 1)
                ' A normal duplication passes junction index 0; Dup Special passes the index of
                ' the original junction.
                If Not (FromDupSpecial) Then
                    JctObj(J).ResetJctTypePipeValues(0, OldNumPipes, OldPipeNumber)
                Else
                    JctObj(J).ResetJctTypePipeValues(JIndex, OldNumPipes, OldPipeNumber)
                End If
            Else
                NumConnected = JctObj(J).SetConnectedPipes(True)
            End If
        Next J

        ' Every duplicated pipe then re-links its end junctions.
        For J = OldNumPipes + 1 To MaxPipeIndex
            NumConnected = PipeObj(J).SetConnectedJcts(True)
        Next J

    End Sub

#Region "Copy to Clipboard"

    Private Sub DecomposeJctInfoString(ByRef OneLine As String, ByRef jct As Integer, ByRef JctNumber_Caption As Integer, ByRef IMG_Junction_Left As Single, ByRef IMG_Junction_Top As Single, ByRef ReadJctType As Integer)
        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrEmpty(OneLine) Then Exit Sub

        ' Each field is cut at the next comma. A line with fewer commas makes Substring throw,
        ' which is skipped only in EXE_Mode.
        jct = Val(OneLine.Substring(0, OneLine.IndexOf(",")))
        OneLine = OneLine.Substring(OneLine.IndexOf(",") + 1)
        JctNumber_Caption = Val(OneLine.Substring(0, OneLine.IndexOf(",")))
        OneLine = OneLine.Substring(OneLine.IndexOf(",") + 1)
        IMG_Junction_Left = Val(OneLine.Substring(0, OneLine.IndexOf(",")))
        OneLine = OneLine.Substring(OneLine.IndexOf(",") + 1)
        IMG_Junction_Top = Val(OneLine.Substring(0, OneLine.IndexOf(",")))
        OneLine = OneLine.Substring(OneLine.IndexOf(",") + 1)
        ' Val stops at the first comma, so "4,True,..." yields type 4, and the locked, elevation
        ' and units fields are ignored.
        ReadJctType = Val(OneLine)

    End Sub

    Private Sub DecomposePipeInfoString(ByRef OneLine As String, ByRef Pipe As Integer, ByRef PipeNumber_Caption As Integer, ByRef NumVert As Integer, ByRef XVert() As Single, ByRef YVert() As Single)
        Dim I As Integer
        Dim ReadErr As Integer

        If EXE_Mode Then On Error Resume Next
        Dim StartPos As Integer = 1
        Call GetIntegerData(OneLine, StartPos, sepTypeEnum.SepTypeComma, Pipe, ReadErr)
        Call GetIntegerData(OneLine, StartPos, sepTypeEnum.SepTypeComma, PipeNumber_Caption, ReadErr)


        Call GetIntegerData(OneLine, StartPos, sepTypeEnum.SepTypeComma, NumVert, ReadErr)
        ' The arrays are sized to NumVert, with index 0 unused. A vertex count of 0 leaves only
        ' that unused slot, and no coordinates are read.
        ReDim XVert(NumVert)
        ReDim YVert(NumVert)
        For I = 1 To NumVert

            Call GetSingleData(OneLine, StartPos, sepTypeEnum.SepTypeComma, XVert(I), ReadErr)
            Call GetSingleData(OneLine, StartPos, sepTypeEnum.SepTypeComma, YVert(I), ReadErr)

        Next

    End Sub

#End Region

#Region "Global Tooltip"

    Public Sub globalToolTipShow(ByVal objectType As objtypesEnum, ByVal ObjTag As Integer, ByVal ctl As Control, ByVal ShowDataType As PopUpConstants, ByVal ShowOutput As Boolean)
        Select Case (objectType)
            Case objtypesEnum.objtypeJct
                Dim jctIdx As Integer = JctIndexFromTag(ObjTag)
                ' An unknown tag or an index out of range shows no tooltip.
                If jctIdx > 0 And jctIdx <= MaxJctIndex Then
                    globalToolTipShow(JctObj(jctIdx), ctl, ShowDataType, ShowOutput)
                End If
            Case objtypesEnum.objtypePipe
                Dim pipeIdx As Integer = PipeIndexFromTag(ObjTag)
                If pipeIdx > 0 And pipeIdx <= MaxPipeIndex Then
                    globalToolTipShow(PipeObj(pipeIdx), ctl, ShowDataType, ShowOutput)
                End If
        End Select
    End Sub

    Public Sub globalToolTipShow(ByVal pipe As Pipe_Cls, ByVal ctl As Control, ByVal TypeFlag As PopUpConstants, ByVal ShowOutput As Boolean)
        Dim popupContent As String
        Dim popupTitle As String

        ' Pipes use an ivory tooltip background and junctions an azure one, so the two can be told
        ' apart.
        globalToolTip.BackColor = Color.Ivory

        Dim ToolTipString As String = ""
        Dim top As String = ""
        Dim bottom As String = ""

        ' scenario comparison links
        Dim slid As Integer = FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID
        ' Scenario comparison is active only when a comparison layer ID is set and a spec exists
        ' for that layer. In that case the comparison replaces the normal data and output tables.
        If slid > -1 AndAlso Workspace_Layers_Module.ScenarioComparisonSpecByLayer.ContainsKey(slid) Then
            ' Differences are reloaded and recoloured only when the spec flags them as stale.
            If Workspace_Layers_Module.ScenarioComparisonSpecByLayer(slid).ReloadDifferences = True Then
                Workspace_Layers_Module.ScenarioComparisonSpecByLayer(slid).ApplyColors()
            End If
            Dim diffs = Workspace_Layers_Module.ScenarioComparisonSpecByLayer(slid).GetDifferencesPerObjectForPopup(True, pipe.Number)
            ' A single row is a status marker, not a table: "DELETED" in its first cell means the
            ' pipe is absent from the other scenario, and anything else means no differences.
            If diffs.Count = 1 Then
                top = ""
                bottom = ""
                If diffs(0)(0) = "DELETED" Then
                    ' Uppercases the name, then turns "(" into "- " and drops ")", so text like "A
                    ' (B)" becomes "A - B".
                    popupTitle = "<b>" & ToUpperAFT(pipe.NumberAndName(True)).Replace("(", "- ").Replace(")", "") & " - Scenario Comparison" & vbCrLf & "(Does Not Exist in Other Scenario)"
                Else
                    popupTitle = "<b>" & ToUpperAFT(pipe.NumberAndName()).Replace("(", "- ").Replace(")", "") & " - Scenario Comparison" & vbCrLf & "(No Differences)"
                End If
            Else
                top = ToHTMLTable(diffs, "1", "      style=""width:100%; border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ", " style=""vertical-align: top; horizontal-align: center; border: 1px solid #DBDBDB"" ")
                ' The differences table takes the place of the output column, so no output is
                ' shown alongside it.
                ShowOutput = False
                bottom = ""
                popupTitle = "<b>" & ToUpperAFT(pipe.NumberAndName()).Replace("(", "- ").Replace(")", "") & " - Scenario Comparison"
            End If
        Else ' regular ToolTip
            ' display pipe information in top
            top = ToHTMLTable(FillPopupPipeData(pipe, PopUpConstants.popupSelectData, True), "1", "      style=""width:100%; border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ", " style=""vertical-align: top; horizontal-align: center; border: 1px solid #DBDBDB"" ")

            ' display output information in bottom
            bottom = If(ShowOutput, ToHTMLTable(FillPipeOutputPopup(pipe, 2), "1", " style=""width:100%; border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ", " style=""vertical-align: top; horizontal-align: center; top; border: 1px solid #DBDBDB"" "), "")

            popupTitle = "<b>" & ToUpperAFT(pipe.NumberAndName()).Replace("(", "- ").Replace(")", "")

            ' Builds other than EXE_Mode append the internal array index to the title.
            If Not EXE_Mode Then
                popupTitle = popupTitle & "</b> (" & pipe.PipeIndex & ")"
            End If
        End If

        Dim output As New List(Of String())
        Dim constToolTipWidth As Integer = 600 ' tooltip width
        Dim ttOutput As String
        If bottom = "" Then
            ' A single-column tooltip is 300 wide; data plus output side by side is 600.
            constToolTipWidth = 300
        End If
        ' With output there are two columns, titles on the first row and tables on the second.
        ' Without it, there is one column.
        If bottom.Trim() = "" Then
            ttOutput = ""
            output.Add({popupTitle})
            output.Add({top})
        Else
            ttOutput = "<b>OUTPUT</b>"
            output.Add({popupTitle, ttOutput})
            output.Add({top, bottom})
        End If

        globalToolTip.ShowToolTipHTML(ToHTMLTable(output, "", "style=""background-color: AliceBlue; width:100%""", "style=""vertical-align: top;"""), System.Windows.Forms.Cursor.Position, constToolTipWidth)

    End Sub

    Public Sub globalToolTipShow(ByVal jct As JunctionCommon, ByVal ctl As Control, ByVal ShowDataType As PopUpConstants, ByVal ShowOutput As Boolean)
        globalToolTip.BackColor = Color.Azure
        Dim propDef As List(Of String())
        Dim propDefTitle As String
        Dim propDefBottom As String
        Dim propDefData As List(Of String())
        Dim output As New List(Of String())

        ' scenario comparison?
        Dim slid As Integer = FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID
        If slid > -1 AndAlso ScenarioComparisonSpecByLayer.ContainsKey(slid) Then
            ' load the data (if necessary) and apply the colors (if necessary)
            If ScenarioComparisonSpecByLayer(slid).ReloadDifferences = True Then
                ScenarioComparisonSpecByLayer(slid).ApplyColors()
            End If

            ' get all the differences for this junction and add to the data box 
            Dim scenariodiffs = ScenarioComparisonSpecByLayer(slid).GetDifferencesPerObjectForPopup(False, jct.Number)
            If scenariodiffs.Count = 1 Then
                If scenariodiffs(0)(0) = "DELETED" Then
                    propDefTitle = "<b>" & ToUpperAFT(jct.NumberAndName()).Replace("(", "- ").Replace(")", "") & " - Scenario Comparison" & vbCrLf & "(Does Not Exist in Other Scenario)"
                Else
                    propDefTitle = "<b>" & ToUpperAFT(jct.NumberAndName()).Replace("(", "- ").Replace(")", "") & " - Scenario Comparison" & vbCrLf & "(No Differences)"
                End If
                output.Add({propDefTitle})
            Else
                propDefTitle = "<b>" & ToUpperAFT(jct.NumberAndName()).Replace("(", "- ").Replace(")", "") & " - Scenario Comparison"
                output.Add({propDefTitle})
                output.Add({ToHTMLTable(scenariodiffs, "1", " width=""100%""     style="" border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ",
                                  " style=""vertical-align: top; horizontal-align: center; border: 1px solid #DBDBDB"" ")})
                ShowOutput = False
                propDefBottom = ""
            End If
        Else
            ' display junction information 
            propDefData = FillPopupJctData(jct, PopUpConstants.popupSelectData, True)
            ' Property definitions are appended to the data table only when output is shown.
            propDef = If(ShowOutput, FillJctPropertyDefPopup(jct, True), New List(Of String())())

            ' display output in bottom
            propDefBottom = If(ShowOutput, ToHTMLTable(FillJctOutputPopup(jct), "1", " width=""100%"" style=""width:100%; border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ", " style=""vertical-align: top; horizontal-align: center; border: 1px solid #DBDBDB"" "), "")
            For Each row As String() In propDef
                propDefData.Add(row)
            Next

            propDefTitle = "<b>" & ToUpperAFT(jct.NumberAndName()).Replace("(", "- ").Replace(")", "")
            If Not EXE_Mode Then
                propDefTitle = propDefTitle & "</b> (" & jct.JctIndex & ") "
            End If

            If propDefBottom.Trim() = "" Then
                ' display title on top
                Dim outputTitle As String
                outputTitle = ""
                output.Add({propDefTitle})
                output.Add({ToHTMLTable(propDefData, "1", " width=""100%""     style="" border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ",
                                  " style=""vertical-align: top; horizontal-align: center; border: 1px solid #DBDBDB"" ")})
            Else
                ' display data on top and output on bottom
                Dim outputTitle As String
                outputTitle = "<b>OUTPUT</b>"
                output.Add({propDefTitle, outputTitle})
                output.Add({ToHTMLTable(propDefData, "1", " width=""100%""     style="" border-collapse:collapse; border: 1px solid #DBDBDB"" Cellpadding=""4"" border=""0"" cellspacing=""0""  ",
                                  " style=""vertical-align: top; horizontal-align: center; border: 1px solid #DBDBDB "" "),
                            propDefBottom})
            End If
        End If

        Dim constToolTipWidth As Integer = 600 ' tooltip width
        ' In the single-row comparison case propDefBottom is never assigned, and a Nothing string
        ' compares equal to "" in Visual Basic, so the width is 300.
        If propDefBottom = "" Then
            constToolTipWidth = 300
        End If
        globalToolTip.ShowToolTipHTML(ToHTMLTable(output, "", "style=""background-color: AliceBlue; width:100%""", "style=""vertical-align: top; width:50%"""), System.Windows.Forms.Cursor.Position, constToolTipWidth)

    End Sub

#End Region

End Module
