' Turns parsed PCF piping objects into workspace diagram objects in two passes selected by the
' Commit flag. The preview pass places temporary pipes and junctions, gathers them into TempGrp,
' and hooks the group's LocationChanged event so Origin follows the user's dragging. The commit
' pass shifts PCFObjs by Origin, then creates real pipes and junctions for each visible entry in
' TempObjects. After that it rotates junction icons, checks definitions and reconciles flow
' directions against TreeList_Pipes. It finishes by folding second elevations into branch deltas
' and reporting units that were added to the configuration.
Option Strict Off
Option Explicit On


Imports GoObjects
Imports CodeBase.ComponentData
Imports System.IO
Imports CodeBase.General_Functions
Imports EGIS.ShapeFileLib

Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports Northwoods.Go

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Commits the import, then clears the unit selectors and summary fields so that the next file
    ''' begins with empty values.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Import(True)
        ResetUnits()
    End Sub

    ''' <summary>
    ''' Disables and deselects both unit combos, zeroes the smallest-pipe and ignored-pipe counts
    ''' and blanks the min/max pipe boxes. It also raises NeedToLoadInitialUnits so that units are
    ''' set up again on the next load. btn_Import is not re-enabled here.
    ''' </summary>
    Private Sub ResetUnits()
        CMB_ImportDiameterUnits.Enabled = False
        CMB_ImportDiameterUnits.SelectedIndex = -1
        CMB_ImportLengthUnits.Enabled = False
        CMB_ImportLengthUnits.SelectedIndex = -1

        lblSmallestPipeDiameterUnits.Text = ""
        lblSmallestPipeLengthUnits.Text = ""
        txtSmallestPipeDiameter.Text = "0"
        txtSmallestPipeLength.Text = "0"
        txtIgnoredPipeCount.Text = "0"

        txtMinPipe.Text = ""
        txtMaxPipe.Text = ""

        NeedToLoadInitialUnits = True

    End Sub


    ''' <summary>
    ''' Commit False builds a movable preview in TempGrp. Commit True creates the model pipes and
    ''' junctions and runs every post-import step. Both passes choose the junction type from
    ''' PCFObjectType unless PCFObjectTypeOverride is something other than -1.
    ''' </summary>
    Sub Import(ByVal Commit As Boolean)
        If Commit = True Then

            'this first dictionary is for downstream junctions
            Dim pipedic As New Dictionary(Of Integer, Integer)
            'this dictionary key is the downstream junction index, index
            Dim jctdic As New Dictionary(Of Integer, Integer)

            ' The flag stays set only while objects are being placed and is cleared before icon
            ' rotation and the connection checks.
            IsImportInProgress = True

            '----------------------------------------------------------------------
            PCFObjs.ChangeOriginAndStretch(New PointF(Origin.X - 64, Origin.Y - 64), 0, 0)

            ' The workspace is made the active form and its selection is cleared before any
            ' placement, so the new objects land in that diagram.
            FORMMDI.Focus()
            FORMMDI.SetActiveForm(FORMWorkspace)
            FORMWorkspace.DiagramWS.Selection.Clear()
            If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line Then SetSnapToState(0)

            ' pipeindex is a shared field and is reset before the placement loop runs.
            pipeindex = 0

            btn_Import.Enabled = False

            Dim ProgressBarForm As New General_ProgressBar_Form
            ProgressBarForm.StartPosition = FormStartPosition.CenterScreen
            ProgressBarForm.SetUpProgressBarForm(AFTAppName, "Creating Pipes and Junctions. Please Wait...", PCFObjs.Count, True)

            ProgressBarForm.Show()

            ' iterincr is the 1-based count of objects handled, and percntincr is the next 1%
            ' threshold. The bar is redrawn only when a threshold is crossed, and the threshold
            ' rises by 0.01 per redraw. With 1000 objects this gives about one redraw every 10
            ' objects. With 10 objects, 1/10 already exceeds each new threshold, so the bar
            ' redraws for every object.
            Dim iterincr As Integer = 1
            Dim percntincr As Single = 0.01

            For Each obj As PCFObject In PCFObjs
                ' Cancelling closes this form, tells the workspace to cancel the import and leaves
                ' at once, so none of the finalizing steps below run.
                If ProgressBarForm.Cancelled Then
                    Close()
                    FORMWorkspace.Import_Cancel()
                    Exit Sub
                End If

                ' Objects with no PCF type and no override are skipped entirely but still count
                ' toward progress.
                If Not (obj.PCFObjectType = PCFObjectTypeEnum.None And obj.PCFObjectTypeOverride = -1) Then

                    ' Only objects that have a temporary counterpart that is still visible in the
                    ' preview are committed. Items hidden in the preview are left out of the
                    ' model.
                    If TempObjects.ContainsKey(obj.PCFUniqueIndex) AndAlso TempObjects(obj.PCFUniqueIndex).Visible Then

                        If obj.PCFObjectTypeOverride = -1 Then
                            Select Case obj.PCFObjectType
                                Case PCFObjectTypeEnum.Pipe
                                    ' pipedic records the value of MaxPipeIndex right after
                                    ' placement against the PCF unique index. The connection pass
                                    ' below uses this to find the model pipe. A repeated
                                    ' PCFUniqueIndex would make Dictionary.Add throw.
                                    PlacePipe(obj, chkImportToNotes.Checked, True)
                                    pipedic.Add(obj.PCFUniqueIndex, MaxPipeIndex)
                                Case PCFObjectTypeEnum.Elbow
                                    PlaceJunction(JunctionTypeEnum.ELBOW, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Bend
                                    ' When bends are imported as pipes, no junction is made here.
                                    ' The preview pass already turned the bend into a loss entry
                                    ' on its pipe.
                                    If Not chk_ImportBendsAsPipes.Checked Then
                                        PlaceJunction(JunctionTypeEnum.ELBOW, obj, chkImportToNotes.Checked, True)
                                        jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                    End If
                                Case PCFObjectTypeEnum.Reducer
                                    PlaceJunction(JunctionTypeEnum.AREA_CHANGE, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Tee
                                    PlaceJunction(JunctionTypeEnum.TEE_AND_WYE, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Valve
                                    PlaceJunction(JunctionTypeEnum.VALVE, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Instrument
                                    PlaceJunction(JunctionTypeEnum.GENCOMP, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Outlet
                                    PlaceJunction(JunctionTypeEnum.SPRAY, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                ' Branches, couplings and filters all become BRANCH junctions.
                                Case PCFObjectTypeEnum.Branch,
                                PCFObjectTypeEnum.Coupling,
                                PCFObjectTypeEnum.Filter
                                    PlaceJunction(JunctionTypeEnum.BRANCH, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.AssignedPressure
                                    PlaceJunction(JunctionTypeEnum.FLOW_KNOWN, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.CheckValve
                                    PlaceJunction(JunctionTypeEnum.CHECK_VALVE, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.ControlValve, PCFObjectTypeEnum.ControlValvePSV, PCFObjectTypeEnum.ControlValveFCV, PCFObjectTypeEnum.ControlValvePRV
                                    PlaceJunction(JunctionTypeEnum.CONTROL_VALVE, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.DeadEnd
                                    PlaceJunction(JunctionTypeEnum.DEAD_END, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.HeatExch
                                    PlaceJunction(JunctionTypeEnum.HEAT_EXCH, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Pump
                                    PlaceJunction(JunctionTypeEnum.PUMP, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.ReliefValve
                                    PlaceJunction(JunctionTypeEnum.RELIEF_VALVE, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Spray
                                    PlaceJunction(JunctionTypeEnum.SPRAY, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.Tank
                                    PlaceJunction(JunctionTypeEnum.TANK, obj, chkImportToNotes.Checked, True)
                                    jctdic.Add(obj.PCFUniqueIndex, MaxJctIndex)
                                Case PCFObjectTypeEnum.None
                                Case Else
                                    ' Any PCF type without a case here breaks into the debugger
                                    ' and places nothing.
                                    Debugger.Break()
                            End Select
                        Else
                            ' An override of 999 gets no junction in the commit pass, although the
                            ' preview pass places one for it.
                            If obj.PCFObjectTypeOverride <> 999 Then
                                PlaceJunction(obj.PCFObjectTypeOverride, obj, chkImportToNotes.Checked, True)
                                ' For override junctions, the model index is taken as JctObj.Count
                                ' - 1 rather than MaxJctIndex.
                                jctdic.Add(obj.PCFUniqueIndex, JctObj.Count - 1)
                            End If
                        End If

                    End If

                End If

                ' Integer division by PCFObjs.Count is done in floating point here, so the
                ' fraction grows smoothly from 1/Count up to 1.
                If iterincr / PCFObjs.Count >= percntincr Then
                    ProgressBarForm.UpdateProgressBar(iterincr)
                    ProgressBarForm.UpdateInfoLabelText("Creating Pipes and Junctions. Please wait..." & iterincr & " of " & PCFObjs.Count)

                    percntincr += 0.01
                End If

                iterincr += 1

            Next

            ' SuppressClearOutput is held True for the whole finalizing phase and set back to its
            ' saved value afterwards.
            Dim temp As Boolean = SuppressClearOutput

            SuppressClearOutput = True

            ProgressBarForm.UpdateInfoLabelText("Finalizing import...")

            IsImportInProgress = False

            'Rotate imported junction icons based on their pipe connections
            AutoRotateImportedJctIcons()

            'Update pipe dimensions and check that pipes and junctions are defined
            If FormUsage = FormUsageEnum.FormUsageENumPCF Then
                ' PipeObj and JctObj are used from index 1, so slot 0 is skipped.
                ' The model's counts bound the loops: after File > New the arrays keep an empty slot.
                For i As Integer = 1 To MaxPipeIndex
                    ' Each pipe first refreshes its dimensions and then checks its definition, so
                    ' that the check sees the updated values.
                    PipeObj(i).UpdatePipeOnMSTAndIDChange(True)
                    PipeObj(i).IsPipeDefined(True, False)
                Next

                For i As Integer = 1 To MaxJctIndex
                    ' The junction definition check runs after the pipe checks have finished.
                    JctObj(i).IsJctDefined(False, True)
                Next

            End If

            ' Each imported pipe's node is found in TreeList_Pipes by matching the PCF unique
            ' index. Its upstream and downstream PCF indices are converted to model junction
            ' indices through jctdic and compared with the pipe's current ends. For example,
            ' suppose a pipe is placed with ends 4 to 7 while the tree maps to 7 to 4. Both ends
            ' differ, so the flow is reversed. If only one end differs, as with dead ends, the
            ' pipe is left as placed.
            If FormUsage = FormUsageEnum.FormUsageENumPCF Then
                ProgressBarForm.UpdateInfoLabelText("Setting Pipe/Junction Connections...")
                For Each pipeempid As Integer In pipedic.Keys
                    Dim pipeid As Integer = pipedic(pipeempid)
                    Dim Ups As Integer = PipeObj(pipeid).UpstreamJctIndex
                    Dim Dns As Integer = PipeObj(pipeid).DownstreamJctIndex

                    Dim treenode As TreeListNode = TreeList_Pipes.FindNodeByFieldValue("JctUniqueIndex", pipeempid)

                    If treenode IsNot Nothing Then
                        Dim treeups As Integer = CInt(treenode.GetValue(cl_Upstream))
                        Dim treedns As Integer = CInt(treenode.GetValue(cl_Downstream))
                        'dead-end fitting in PCF do not have flows connected to them so in DB they are displayed as flow connecting to themselves
                        'the pipe table has a -1 value for downstream junction for these pipes however.
                        If treeups = -1 Then treeups = 0
                        ' Indices that are not in jctdic, such as the 0 substituted for -1, are
                        ' compared as raw values.
                        If jctdic.ContainsKey(treeups) Then treeups = jctdic(treeups)
                        If jctdic.ContainsKey(treedns) Then treedns = jctdic(treedns)

                        If treeups <> Ups And treedns <> Dns Then
                            PipeObj(pipeid).ReverseFlow()
                        End If
                    End If
                Next

                ' The tree is emptied after use, so these connection hints apply only to this
                ' commit.
                TreeList_Pipes.ClearNodes()
            End If


            SuppressClearOutput = temp


            ' The model status and the change effects are updated only after every object exists
            ' and has been reconciled.
            SetModelStatus(False, False, True)

            FORMMDI.Focus()
            FORMMDI.SetActiveForm(FORMWorkspace)

            ModelChangeEffect(-1, False, False)

            ' Clearing the file list selection detaches this form from the file that was just
            ' imported.
            lstFiles.SelectedIndex = -1

            ' Second elevations are folded into branch deltas after placement, while the junction
            ' pipe lists are complete.
            CheckJunctionElevations()

            ' The progress form is closed before any message box appears, so the warning is not
            ' hidden behind it.
            ProgressBarForm.Close()

            Dim Message As String
            ' Message starts as Nothing and is filled by reference. The warning is shown only if
            ' it comes back non-empty.
            CheckModelUnits(Message)
            If Not String.IsNullOrEmpty(Message) Then
                Dim Builder As New System.Text.StringBuilder
                Builder.AppendLine("The following components had units which were not in your Unit Configuration.")
                Builder.AppendLine("The units found were added to your configuration.")
                Builder.AppendLine(Message)

                ShowMessage(Builder.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

            End If

            ' The status bar is refreshed last, once the model has settled.
            FORMMDI.UpdateStatusBarObjectInfo(False, False)

        Else

            ' The preview pass places every object with the commit flag off, regardless of
            ' TempObjects visibility. It skips only bends that become pipe losses and, in one app
            ' mode, branch-type fittings.
            For Each obj As PCFObject In PCFObjs
                If obj.PCFObjectTypeOverride = -1 Then
                    Select Case obj.PCFObjectType
                        Case PCFObjectTypeEnum.Pipe
                            PlacePipe(obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Elbow
                            PlaceJunction(JunctionTypeEnum.ELBOW, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Bend
                            If chk_ImportBendsAsPipes.Checked Then
                                ' The bend's radius and angle are added to its pipe as a loss, and
                                ' no junction is placed for it.
                                PCFApplyLossesFromBendToPipe(obj)
                                Continue For '--- Bends Are used to set pipe losses, not place junctions
                            Else
                                PlaceJunction(JunctionTypeEnum.ELBOW, obj, chkImportToNotes.Checked, False)
                            End If
                        Case PCFObjectTypeEnum.Reducer
                            PlaceJunction(JunctionTypeEnum.AREA_CHANGE, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Tee
                            PlaceJunction(JunctionTypeEnum.TEE_AND_WYE, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Valve
                            PlaceJunction(JunctionTypeEnum.VALVE, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Instrument
                            PlaceJunction(JunctionTypeEnum.GENCOMP, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Outlet
                            PlaceJunction(JunctionTypeEnum.SPRAY, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Branch,
                        PCFObjectTypeEnum.Coupling,
                        PCFObjectTypeEnum.Filter
                            ' With bends imported as pipes and CurrentAppNumber equal to 9,
                            ' branches, couplings and filters get no preview junction.
                            If chk_ImportBendsAsPipes.Checked And CurrentAppNumber = 9 Then Continue For
                            PlaceJunction(JunctionTypeEnum.BRANCH, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.DeadEnd
                            PlaceJunction(JunctionTypeEnum.DEAD_END, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.AssignedPressure
                            PlaceJunction(JunctionTypeEnum.FLOW_KNOWN, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.HeatExch
                            PlaceJunction(JunctionTypeEnum.HEAT_EXCH, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Tank
                            PlaceJunction(JunctionTypeEnum.TANK, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.ControlValve, PCFObjectTypeEnum.ControlValvePSV, PCFObjectTypeEnum.ControlValveFCV, PCFObjectTypeEnum.ControlValvePRV
                            PlaceJunction(JunctionTypeEnum.CONTROL_VALVE, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.ReliefValve
                            PlaceJunction(JunctionTypeEnum.RELIEF_VALVE, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.CheckValve
                            PlaceJunction(JunctionTypeEnum.CHECK_VALVE, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Spray
                            PlaceJunction(JunctionTypeEnum.SPRAY, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.Pump
                            PlaceJunction(JunctionTypeEnum.PUMP, obj, chkImportToNotes.Checked, False)
                        Case PCFObjectTypeEnum.None
                            'Do Nothing
                    End Select
                ElseIf obj.PCFObjectTypeOverride = 999 Then
                    PlaceJunction(obj.PCFObjectTypeOverride, obj, chkImportToNotes.Checked, False)
                Else
                    PlaceJunction(obj.PCFObjectTypeOverride, obj, chkImportToNotes.Checked, False)
                End If
            Next

            ' Each temporary pipe and then each temporary junction becomes a child of TempGrp, so
            ' that dragging the group moves the whole preview.
            For Each obj As TempPipe In TempGrp.PipeObjects
                TempGrp.Add(obj)
            Next

            For Each obj As TempJct In TempGrp.JctObjects
                TempGrp.Add(obj)
            Next

            ' The group is added to the diagram, snapped to Origin, and the selection state is
            ' rechecked.
            FORMWorkspace.DiagramWS.Document.Add(TempGrp)
            PositionTempGroup()
            CheckSelections()

            ' Invalidating the grid repaints it so that it reflects the preview objects just
            ' placed.
            grdPCFObjects.Invalidate()

            'Add LocationChanged OnlyOnce
            RemoveHandler TempGrp.LocationChanged, AddressOf TempGroupLocationChanged
            AddHandler TempGrp.LocationChanged, AddressOf TempGroupLocationChanged

        End If
    End Sub

    ''' <summary>
    ''' Converts a bend into a pipe loss entry. The loss is the tuple (radius / diameter, angle),
    ''' and the ratio is passed to PCFRoundR_D by reference before it is stored. For example, radius
    ''' 150, diameter 100 and angle 90 give (1.5, 90), subject to that rounding. A zero angle or
    ''' zero radius adds nothing.
    ''' </summary>
    Private Sub PCFApplyLossesFromBendToPipe(ByRef pobj As PCFObject)

        ' For bends and elbows, the temporary bend properties are set first so that PropBendAngle
        ' and PropBendRadius hold values before they are read.
        If pobj.PCFObjectType = PCFObjectTypeEnum.Bend Or pobj.PCFObjectType = PCFObjectTypeEnum.Elbow Then
            PCFSetTempBendProperties(pobj)
        End If

        Dim pipe As PCFObject = GetPipeCreatedFromImportedBend(pobj)

        If pipe IsNot Nothing Then
            If pobj.PropBendAngle > 0 And pobj.PropBendRadius > 0 Then
                Dim rd As Single = pobj.PropBendRadius / pobj.PropDiameter
                PCFRoundR_D(rd)

                pipe.PropPipeBendLosses.Add(Tuple.Create(rd, pobj.PropBendAngle))
            End If
        End If

    End Sub


    ''' <summary>
    ''' For each non-empty, non-branch junction, builds the angle string of its pipe connections and
    ''' takes the first IconAutoRotations key that AreAnglesClose accepts. It then redraws the icon
    ''' with that key's index and rotation. If the junction has no label colour, the toolbox default
    ''' colour is used and written back into WSLabelColor.
    ''' </summary>
    Private Sub AutoRotateImportedJctIcons()

        For Each Jct As JunctionCommon In JctObj
            If Jct Is Nothing Then Continue For
            If Jct.JctType = JunctionTypeEnum.BRANCH Then Continue For

            Dim CurrentJct As JunctionCommon = Jct

            Dim AnglesString As String = CurrentJct.GoJunction.AFTPipeAnglesString()

            ' The query is lazy and is never Nothing. The counter below is what detects an empty
            ' result, and enumeration stops at the first match, following the dictionary's key
            ' order.
            Dim Matches As Object = JunctionImages.IconAutoRotations.Keys.ToList.Where(Function(CurrentKey As String)
                                                                                           Return AreAnglesClose(AnglesString, CurrentKey)
                                                                                       End Function).Select(Function(CurrentKey As String)
                                                                                                                Return CurrentKey
                                                                                                            End Function)


            Dim KeyString As String

            If Matches IsNot Nothing Then
                Dim i As Integer = 0
                For Each Key As String In Matches
                    i += 1
                    KeyString = Key
                    Exit For
                Next
                ' Junctions with no matching key keep their current icon.
                If i = 0 Then Continue For
            Else
                Continue For
            End If

            Dim IconRotation As IconAutoRotation = JunctionImages.IconAutoRotations(KeyString)

            Dim JctType As Integer = CurrentJct.JctType
            Dim IconIndex As Integer = IconRotation.Index
            Dim Rotation As Integer = IconRotation.Rotation
            Dim color As Color = If(CurrentJct.WSLabelColor.IsEmpty, ToolboxData(CurrentJct.JctType).UserDefaultColor, CurrentJct.WSLabelColor)

            CurrentJct.GoJunction.Image.Image = GetJunctionIcon(JctType, IconIndex, Rotation, color, False)
            CurrentJct.IconIndex = IconIndex
            CurrentJct.WSLabelColor = color
            CurrentJct.IconRotation = Rotation

            CurrentJct = Nothing

        Next

    End Sub

    ''' <summary>
    ''' Both strings are colon-separated. The first field must match exactly, and then each of the
    ''' one to three remaining numeric fields must be within cutoff of the key's field. For example,
    ''' "3:90:180" matches "3:91:179" but not "3:90:183". Int drops fractions, so 90.7 counts as 90.
    ''' If the field counts differ, or there is only one field, the function falls through and
    ''' returns False.
    ''' </summary>
    Private Function AreAnglesClose(ByVal ObjectAngles As String, AngleKey As String) As Boolean
        Dim parts As String() = ObjectAngles.Split(":")
        Dim keyparts As String() = AngleKey.Split(":")

        Dim cutoff As Integer = 1

        If parts(0) <> keyparts(0) Then Return False

        If parts.Length = 2 AndAlso keyparts.Length = 2 Then
            If Math.Abs(Int(parts(1)) - Int(keyparts(1))) <= cutoff Then
                Return True
            Else
                Return False
            End If
        ElseIf parts.Length = 3 And keyparts.Length = 3 Then
            If Math.Abs(Int(parts(1)) - Int(keyparts(1))) <= cutoff AndAlso
                Math.Abs(Int(parts(2)) - Int(keyparts(2))) <= cutoff Then
                Return True
            Else
                Return False
            End If
        ElseIf parts.Length = 4 And keyparts.Length = 4 Then
            If Math.Abs(Int(parts(1)) - Int(keyparts(1))) <= cutoff AndAlso
                Math.Abs(Int(parts(2)) - Int(keyparts(2))) <= cutoff AndAlso
                Math.Abs(Int(parts(3)) - Int(keyparts(3))) <= cutoff Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' For every junction from 1 to MaxJctIndex, clears any second elevation. For type 1 it first
    ''' copies ElevationOut - Elevation into the branch delta of each pipe slot whose PipeNumber is
    ''' negative. For example, Elevation 10 and ElevationOut 13 give a delta of 3. The pipe-slot
    ''' loop runs from 0 up to and including NumberOfPipes. Any exception ends the pass silently.
    ''' </summary>
    Friend Sub CheckJunctionElevations()
        Try

            Dim tempjctcount As Integer

            'junction count integer


            tempjctcount = MaxJctIndex
            For i = 1 To tempjctcount
                ' VB evaluates a For loop's upper bound only once, so reassigning tempjctcount
                ' here does not change how many junctions are visited.
                tempjctcount = Val(JctObj(i).Number)

                Select Case JctObj(i).JctType
                    Case 1
                        If JctObj(i).SecondElevationUsed <> 0 Then
                            For pipecount = 0 To JctObj(i).NumberOfPipes
                                If JctObj(i).PipeNumber(pipecount) < 0 Then
                                    JctObj(i).JBranch.ElevationDelta(pipecount) = JctObj(i).ElevationOut - JctObj(i).Elevation
                                End If
                                JctObj(i).JBranch.ElevationDeltaUnits = JctObj(i).ElevationUnits
                            Next pipecount
                            JctObj(i).SecondElevationUsed = 0
                            JctObj(i).ElevationOut = 0
                        End If
                    Case 7
                        If JctObj(i).SecondElevationUsed <> 0 Then
                            JctObj(i).SecondElevationUsed = 0
                            JctObj(i).ElevationOut = 0
                        End If
                End Select
            Next i


            'pipe count integer
            For pipeindex = 1 To MaxPipeIndex
            Next pipeindex

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Origin tracks the preview group as it is dragged. The commit pass passes Origin, less 64 on
    ''' each axis, to ChangeOriginAndStretch.
    ''' </summary>
    Public Sub TempGroupLocationChanged(loc As PointF)
        Origin = loc
    End Sub
    ''' <summary>
    ''' The group and its label are both moved to Origin, so the label stays at the group's
    ''' position.
    ''' </summary>
    Public Sub PositionTempGroup()
        TempGrp.Position = Origin

        TempGrp.Label.Position = Origin
    End Sub

    ''' <summary>
    ''' Moves the temporarily selected junctions and pipes into the workspace selection and empties
    ''' both temporary lists. It then rebuilds the selected arrays and the selection count. Any
    ''' exception is swallowed, which can leave the selection partly built.
    ''' </summary>
    Public Sub SelectAll()
        Try
            For Each junc As JunctionCommon In TempSelectedJunctions
                junc.Selected = True
                FORMWorkspace.DiagramWS.Selection.Add(junc.GoJunction.Image)
            Next

            TempSelectedJunctions.Clear()

            For Each pipe As Pipe_Cls In TempSelectedPipes
                pipe.Selected = True
                FORMWorkspace.DiagramWS.Selection.Add(pipe.GoPipe)
            Next
            TempSelectedPipes.Clear()

            SetSelectedArrays()
            FORMWorkspace.UpdateSelectionCount(True, True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The temporary preview objects are cleared before the form closes.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        TempObjectsClear()

        Me.Close()

    End Sub

End Class
