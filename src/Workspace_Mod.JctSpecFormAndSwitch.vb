' Opens the specification dialog for the junction whose index is in
' FORMWorkspace.WorkspaceJctIndex, refreshes the workspace after it closes, toggles the object
' status display, and deletes junctions. ShowJctSpecForm first checks the connected pipe count
' against the junction's limits and picks a form class by junction type. After the modal dialog
' closes it resyncs pipe ends, the image, labels, layers, the checklist and the status bar. It
' clears the workspace junction and pipe indices, then sets at most one of them again as a jump
' target for the caller. The caller must set WorkspaceJctIndex before calling it. SwitchAndDelJct
' tears down everything tied to a junction's number (pipes, label, groups, image count, tag,
' scenario entries and raw data references) before DestroyJctObject removes the object itself.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Northwoods.Go
Imports DevExpress.XtraSpreadsheet.Mapping
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet.Commands

Partial Module Workspace_Mod


#Region "Spec window handling routines"


    ''' <summary>
    ''' Takes the junction from FORMWorkspace.WorkspaceJctIndex rather than from a parameter.
    ''' Cancel_Op comes back True when a pipe limit is exceeded, when the type has no form, or when
    ''' the dialog is cancelled. SourceForm 0 lets the dialog align to the diagram selection.
    ''' LoadObjIndex is used only in custom junction edit mode.
    ''' </summary>
    Friend Sub ShowJctSpecForm(ByRef SourceForm As Integer,
                                ByRef Cancel_Op As Boolean,
                             Optional ByRef SpecWindowUsageFlag As specwinUsageEnum = specwinUsageEnum.specwinUsageNormal,
                             Optional ByRef LoadObjIndex As Integer = 0)

        Const JctWidth As Single = 32
        ' Declared as Object so that, with Option Strict Off, members such as cFormUsage,
        ' cSetupFormBeforeLoad and cJumpToPipeIndex bind late on whichever form class is created.
        ' It is assigned exactly when Message stays empty.
        Dim JctForm As Object
        Dim JctIndex As Integer
        Dim PipeIndex As Integer, PipeNum As Integer
        Dim NumPipes As Integer
        Dim Message As String = ""
        Dim JctName As String
        Dim JctNum As Integer
        Dim ChosenForm As Form
        Dim JctType As Integer

        Cancel_Op = False
        JctIndex = FORMWorkspace.WorkspaceJctIndex
        ' NumPipes stays 0 when no junction index is set, so none of the pipe limit tests below
        ' can trigger.
        If JctIndex > 0 Then
            NumPipes = JctObj(JctIndex).NumberOfPipes
        End If
        JctType = JctObj(FORMWorkspace.WorkspaceJctIndex).JctType
        ' Each case either builds a warning in Message, when the pipe count is over the junction's
        ' MaxNumPipes, or creates the matching form. A non-empty Message later means no form
        ' exists.
        Select Case JctObj(FORMWorkspace.WorkspaceJctIndex).JctType
            Case JunctionTypeEnum.AREA_CHANGE  ' area change junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to an " &
                                        "Area Change junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New AreaChange_Form()
                End If
            Case JunctionTypeEnum.BRANCH
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Branch junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New Branch_Form()
                End If
            Case JunctionTypeEnum.CHECK_VALVE
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Check Valve junction. Please move extra pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New CheckValve_Form
                End If
            Case JunctionTypeEnum.CONTROL_VALVE 'control valve
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Control Valve junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New ControlValve_Form()
                End If
            Case JunctionTypeEnum.DEAD_END    ' dead end junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipe may be connected to a " &
                                        "Dead End junction. Move unwanted pipes"
                    Message &= " off of junction."

                Else
                    JctForm = New Deadend_Form
                End If
            Case JunctionTypeEnum.ELBOW     ' 90 degree bend junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "90 Degree Bend junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New Bend_Form()
                End If
            Case JunctionTypeEnum.FLOW_KNOWN     'assigned flow junction
                ' Assigned flow tests differently from the others: MaxNumPipes is not compared. It
                ' fails only when there is more than one pipe and Position is below
                ' flowknownDownstream. For example, two pipes with a downstream Position open the
                ' form, but two pipes with a lower Position give the warning.
                If NumPipes > 1 And JctObj(FORMWorkspace.WorkspaceJctIndex).JFlowKnown.Position < flowknownDownstream Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipe may be connected to an Assigned Flow"
                    Message &= " junction. Please move extra pipes off of junction."
                Else
                    JctForm = New AssignedFlow_Form()
                End If
            Case JunctionTypeEnum.GENCOMP 'general component junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "General Component"
                    Message &= " junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New GeneralComponent_Form()
                End If
            Case JunctionTypeEnum.HEAT_EXCH     'heat exchanger junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Heat Exchanger junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New HeatExchanger_Form()
                End If
            Case JunctionTypeEnum.ORIFICE ' orifice junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to an " &
                                        "Orifice junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New Orifice_Form
                End If
            Case JunctionTypeEnum.PRESSURE_KNOWN  'assigned pressure junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to an" &
                                        " Assigned Pressure junction. Move unwanted pipes off of junction."
                Else
                    JctForm = New AssignedPressure_Form()
                End If
            Case JunctionTypeEnum.PUMP     ' compressor/fan junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a Compressor/Fan junction. Please move unwanted pipes off of junction."
                Else
                    JctForm = New Pump_Form
                End If
            Case JunctionTypeEnum.RELIEF_VALVE  ' relief valve junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Relief Valve junction. Please move extra pipes"
                    Message &= " off of junction."
                ElseIf NumPipes > 1 And JctObj(FORMWorkspace.WorkspaceJctIndex).JReliefValve.ValveType = vtypeExit Then
                    Message = "A maximum of one pipe may be connected to an exit Relief Valve. Please move extra pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New ReliefValve_Form()
                End If
            Case JunctionTypeEnum.TANK  ' tank junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a"
                    Message &= " Tank junction. Move unwanted pipes off of junction."
                Else
                    JctForm = New Tank_Form()
                End If
            Case JunctionTypeEnum.SCREEN_LOSS  'screen junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Screen junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New Screen_Form
                End If
            Case JunctionTypeEnum.SEPARATOR_JCT ' separator junction
                ' The internal separator test comes before the MaxNumPipes test. Three pipes on an
                ' internal separator therefore get the 2-pipe message even if MaxNumPipes would
                ' allow three.
                If JctObj(FORMWorkspace.WorkspaceJctIndex).JSeparator.SeparatorType = septypeInternal And NumPipes > 2 Then
                    Message = "A maximum of 2 pipes may be connected to a 2-pipe, internal Separator junction. Move unwanted pipes" &
                                            " off of junction."
                ElseIf NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Separator junction. Move unwanted pipes off of junction."
                Else
                    JctForm = New Separator_Form
                End If
            Case JunctionTypeEnum.SPRAY 'spray discharge node junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a"
                    Message &= " Spray Discharge junction. Move unwanted pipes off of junction."
                Else
                    JctForm = New Spray_Form()
                End If
            Case JunctionTypeEnum.TEE_AND_WYE 'tee/wye junction 
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of 3 pipes may be connected to " &
                                        "Tee/Wye junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    ' The Tee/Wye form is built with the pipe angle string taken from the diagram
                    ' junction, tagged by pipe. When there is no junction index it gets an empty
                    ' string.
                    If FORMWorkspace.WorkspaceJctIndex > 0 Then
                        Dim AFTAngles As String = JctObj(FORMWorkspace.WorkspaceJctIndex).GoJunction.AFTPipeAnglesStringWithPipeTags()
                        JctForm = New TeeWye_Form(AFTAngles)
                    Else
                        JctForm = New TeeWye_Form("")
                    End If
                End If
            Case JunctionTypeEnum.VALVE ' valve node junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Valve junction. Move extra pipes"
                    Message &= " off of junction."
                ElseIf NumPipes > 1 And JctObj(FORMWorkspace.WorkspaceJctIndex).JValve.ExitType = exittypeDischargeToAtm Then
                    Message = "A maximum of 1 pipe may be connected to an exit type Valve junction. Move extra pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New Valve_Form()
                End If
            Case JunctionTypeEnum.VENTURI 'venturi node junction
                If NumPipes > JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes Then
                    Message = "A maximum of " & ToSTR(JctObj(FORMWorkspace.WorkspaceJctIndex).MaxNumPipes) & " pipes may be connected to a " &
                                        "Venturi junction. Move unwanted pipes"
                    Message &= " off of junction."
                Else
                    JctForm = New Venturi_Form()
                End If

            ' Any junction type not listed sets a message, so the error path below runs and no
            ' form is shown.
            Case Else
                Message = "Junction type not available yet."
        End Select

        ' Error path: restores the cursor and shows the warning. It sets Cancel_Op and clears
        ' WorkspaceJctIndex, so the caller sees no junction open.
        If Not String.IsNullOrEmpty(Message) Then
            Cursor.Current = Cursors.Default
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cancel_Op = True
            FORMWorkspace.WorkspaceJctIndex = 0
        Else
            ' The usage mode and junction index must be on the form before cSetupFormBeforeLoad
            ' and ShowDialog run.
            JctForm.cFormUsage = SpecWindowUsageFlag
            JctForm.cCurrentJctIndex = FORMWorkspace.WorkspaceJctIndex
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Loading spec window")
            End If
            ' The dialog is placed next to the selected diagram object only when exactly one
            ' object is selected and the call came with SourceForm 0. If AlignForm throws, the
            ' dialog falls back to screen centre.
            If FORMWorkspace.DiagramWS.Selection.Count = 1 And SourceForm = 0 Then 
                Try
                    AlignForm(JctForm, FORMWorkspace.DiagramWS.Selection.Last, FORMWorkspace.DiagramWS)
                Catch ex As Exception
                    JctForm.StartPosition = FormStartPosition.CenterScreen
                End Try
            Else
                JctForm.StartPosition = FormStartPosition.CenterScreen
            End If
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Ready to show spec window -- " & ToSTR(SpecWindowUsageFlag))
            End If

            ' For junctions holding transient data with tables allowed over 1000 points, a
            ' Cancel_Form owned by the spec form is shown as a loading notice. It appears once the
            ' spec form raises Shown, so it sits over the dialog while data loads.
            If JctObj(FORMWorkspace.WorkspaceJctIndex).JctSupportsTransientData AndAlso GeneralPref.MaxDataPointsInTables > 1000 Then
                Dim CancelForm = New Cancel_Form()
                CancelForm.Owner = JctForm
                AddHandler CancelForm.Owner.Shown, Sub()
                                                       CancelForm.ShowGenericMessage("Loading Junction", "Loading Junction Data...", False)
                                                       CancelForm.Show()
                                                       CancelForm.Refresh()
                                                   End Sub
            End If
            ' Setup runs before the custom edit call and before ShowDialog, in that order, so
            ' ShowCustomJctEdit works on a prepared form.
            JctForm.cSetupFormBeforeLoad()
            Select Case SpecWindowUsageFlag
                Case specwinUsageEnum.specwinUsageNormal
                Case specwinUsageEnum.specwinUsageCustomJctEdit
                    JctForm.ShowCustomJctEdit(LoadObjIndex)
            End Select
            ' Number and name are captured before the dialog so that a change made in it can be
            ' detected afterwards.
            JctNum = JctObj(JctIndex).Number
            JctName = JctObj(JctIndex).Name
            ' The active MDI child is saved and restored around the modal dialog, so the same
            ' child is active again after it closes.
            ChosenForm = FORMMDI.DockLayer.ActiveMDIChild
            JctForm.showdialog(FORMMDI)
            FORMMDI.SetActiveForm(ChosenForm)
            Select Case SpecWindowUsageFlag 
                Case specwinUsageEnum.specwinUsageNormal
                    ' Only normal usage resyncs pipes. The pipe count is read again after the
                    ' dialog rather than reused, and each connected pipe with a positive index has
                    ' its end elevations set from its junctions.
                    If JctIndex > 0 Then
                        NumPipes = JctObj(JctIndex).NumberOfPipes
                        For PipeNum = 1 To NumPipes
                            PipeIndex = JctObj(JctIndex).PipeIndex(PipeNum)
                            If PipeIndex > 0 Then
                                PipeObj(PipeIndex).SetEndElevationsToJcts()
                            End If
                        Next PipeNum
                    End If
            End Select
            ' The junction's image size is updated after every dialog, whatever the usage mode or
            ' result.
            JctObj(JctIndex).UpdateJctImageSize()

            ' Only a change of name or number re-applies the layer text settings for junctions,
            ' passing -1 as the second argument.
            If JctObj(JctIndex).Name <> JctName OrElse JctObj(JctIndex).Number <> JctNum Then ' name or tag changed; apply layer text parameters
                LayerApplySelectedTextParameters(objtypesEnum.objtypeJct, -1)
            End If

            FORMWorkspace.OpeningSpecWindow = False

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Done showing spec window")
            End If

            ' Both indices are cleared, then at most one is set. Cancel wins over any jump, and a
            ' pipe jump wins over a junction jump. For example, cJumpToPipeIndex 5 with
            ' cJumpToJctIndex 3 sets only WorkspacePipeIndex to 5.
            FORMWorkspace.WorkspaceJctIndex = 0
            FORMWorkspace.WorkspacePipeIndex = 0

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Setting workspace pipe/jct for jump")
            End If

            If JctForm.Dialogresult = DialogResult.Cancel Then
                Cancel_Op = True
            ElseIf JctForm.cJumpToPipeIndex > 0 Then
                FORMWorkspace.WorkspacePipeIndex = JctForm.cJumpToPipeIndex
            ElseIf JctForm.cJumpToJctIndex > 0 Then
                FORMWorkspace.WorkspaceJctIndex = JctForm.cJumpToJctIndex
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Spec window unloaded")
            End If

            ApplyScenarioComparisonLayer()
            ApplyDesignAlertLayer()

            ' Global edit always leaves the model marked unsaved without erasing output. Other
            ' modes take the saved state the form reports on close.
            If SpecWindowUsageFlag = specwinUsageEnum.specwinUsageGlobalEdit Then
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            Else
                ModelSavedFlag = JctForm.ModelSavedStateAfterClose
            End If

            SuppressClearOutput = False

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Setting JctForm = nothing")
            End If
            ' DialogResult, the jump indices and ModelSavedStateAfterClose are all read above.
            ' These reads must stay before Dispose.
            JctForm.Dispose()
            JctForm = Nothing

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Setting specific form = nothing")
            End If

            ' After the dialog, the data checklist status, the undefined objects lists and the
            ' status bar object info are refreshed in turn.
            Dim CL As New AnalysisSetup.DataComplete()

            CL.UpdateChecklistStatus()
            FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()

            FORMMDI.UpdateStatusBarObjectInfo(True)

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Leaving ShowJctSpecForm")
            End If
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Sets the status toolbar button and menu check to State. When on, it auto connects all
    ''' objects, redraws labels and recomputes defined status from index 0; when off, it only
    ''' redraws labels. With KeepMenuCommandOriginalState both controls return to their earlier
    ''' state after the refresh, so the user's toggle is left unchanged.
    ''' </summary>
    Friend Sub ShowObjStatus(Optional ByRef DisplayMessage As Boolean = True, Optional ByVal State As Boolean = True, Optional ByVal KeepMenuCommandOriginalState As Boolean = False)
        ' In EXE mode each failing line is skipped and execution goes on. Otherwise errors
        ' propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        Dim OrigState As Boolean = FORMMenus.tb_View_ShowObjectStatus.Pressed
        Cursor.Current = Cursors.WaitCursor

        FORMMenus.tb_View_ShowObjectStatus.Pressed = State
        FORMMenus.tb_Workspace_status.Checked = State

        ' Tests the Pressed state just set, so the branch follows State unless setting the button
        ' failed under resume-next.
        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            AutoConnectAll(True)
            UpdateWorkspaceLabels(0)
            SetModelDefinedStatus(0, True)
        Else
            UpdateWorkspaceLabels(0)
        End If
        ' The undo flag is reset to EditNone after the refresh.
        FORMWorkspace.UndoFlag = editEnum.EditNone

        If KeepMenuCommandOriginalState Then
            FORMMenus.tb_View_ShowObjectStatus.Pressed = OrigState
            FORMMenus.tb_Workspace_status.Checked = OrigState
        End If
        Cursor.Current = Cursors.Default

    End Sub

    Friend Sub ShowPipeHandles(ByRef PipeIndex As Integer)
        If EXE_Mode Then On Error Resume Next
        HidePipeHandles()

    End Sub

#Region "Switch and erase"
    ''' <summary>
    ''' Only lowers the global MaxImageIndex, and only when the junction has an image index above 0.
    ''' For example, ImageIndex 4 with MaxImageIndex 10 leaves 9. The junction's own ImageIndex is
    ''' not changed.
    ''' </summary>
    Friend Sub SwitchAndDeleteImage(ByRef jct As Integer)

        Dim ImageIndex As Integer
        ImageIndex = JctObj(jct).ImageIndex

        If ImageIndex > 0 Then
            MaxImageIndex -= 1
        End If

    End Sub

    ''' <summary>
    ''' Deletes a junction in a fixed order. Every step before DestroyJctObject reads JctObj(jct)
    ''' (its Number, type and file names), so destruction must stay last. NeedToResetConditions is
    ''' set to True (-1 as an Integer) when the junction has a special condition and is never
    ''' cleared here, so the caller must initialise it.
    ''' </summary>
    Friend Sub SwitchAndDelJct(ByRef jct As Integer, ByRef NeedToResetConditions As Integer, Optional ByRef MorphingJct As Boolean = False, Optional RemoveGoJunction As Boolean = True)
        If EXE_Mode Then On Error Resume Next

        JctObj(jct).Locked = False

        If JctObj(jct).SpecialCondition > 0 Then
            NeedToResetConditions = True
        End If
        ' Pipes are detached before the label, group and tag cleanup.
        JctObj(jct).RemoveAllPipes()

        SwitchAndDeleteLabel(jct)

        ' Groups are updated with both the junction number and its array index.
        WkspGroups.UpdateGroupsOnPipeJctDelete(objtypesEnum.objtypeJct, JctObj(jct).Number, jct)

        SwitchAndDeleteImage(jct)
        ' A morphing junction has its tag deleted with MarkOnly False where an ordinary
        ' deletion passes True.
        If MorphingJct Then
            JctTagRegister.DeleteTag(JctObj(jct).Number, ScenarioMgr.CurrentPathName, False)
        Else
            JctTagRegister.DeleteTag(JctObj(jct).Number, ScenarioMgr.CurrentPathName, True)
        End If
        ' Removes the junction from the current scenario. It also removes tags of child scenarios
        ' under the current path that refer to this junction number.
        With ScenarioMgr
            .Scenario(.CurrentNumber).RemoveScenarioJctPipe(objtypesEnum.objtypeJct, JctObj(jct).Number)
            .RemoveChildrenTags(objtypesEnum.objtypeJct, .CurrentPathName, JctObj(jct).Number)
        End With

        With JctObj(jct)
            Select Case .JctType
                ' A pump holds one raw data file per configuration. Each non-empty file name is
                ' released for this junction number in the current scenario. Other types release
                ' at most one file.
                Case JunctionTypeEnum.PUMP
                    With .JPump
                        Dim ConfigNum As Integer
                        For ConfigNum = 1 To .NumConfigs
                            If Not EmptyString(.PumpConfig(ConfigNum).RawDataFileName) Then
                                RawDataManager.RemoveRawDataReference(.PumpConfig(ConfigNum).RawDataFileName, JctObj(jct).Number, ScenarioMgr.CurrentNumber)
                            End If
                        Next ConfigNum
                    End With
                Case Else
                    If Not EmptyString(.RawDataFileName) Then
                        RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                    End If

            End Select
        End With

        ' RemoveGoJunction is passed through unchanged and controls whether the diagram junction
        ' is removed along with the object.
        DestroyJctObject(jct, False, 0, RemoveGoJunction)
            
    End Sub
#End Region

End Module
