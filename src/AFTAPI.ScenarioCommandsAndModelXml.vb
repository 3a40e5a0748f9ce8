Imports System.IO


Partial Module AFTAPI
    Partial Public Class AFTAPIService
        Implements AFTAPI.IAFTAPI

#Region "Scenario Manager"
        ''' <summary>
        ''' Renames the scenario with the given path to the given name.
        ''' </summary>
        ''' <param name="ScenarioFullPath">The path of the scenario to rename.</param>
        ''' <param name="NewName">The new name of the scenario.</param>
        ''' <returns>Returns "" if successful, otherwise it returns an error message.</returns>
        ''' <remarks>
        ''' GET            : api/RenameScenario?ScenarioName=NAME_HERE&NewName=NEW_NAME_HERE.<br />
        ''' Method         : AFTAPI.AFTAPIService.AFTAPIRenameScenario<br />
        ''' Name           : RenameScenario<br />
        ''' User Input     : ScenarioName - Full path of scenario to rename. <br />
        '''                  NewName      - The new name of the scenario.<br />
        ''' User Output    : Success      - Empty string if successful. Error message otherwise.
        ''' </remarks>
        Public Function AFTAPIRenameScenario(ScenarioFullPath As String, NewName As String) As String Implements AFTAPI.IAFTAPI.AFTAPIRenameScenario
            Dim RenameIndex, ReturnCode, appdataIndex, origNameIndex As Integer
            Dim ScenarioExists As Boolean = False
            Dim NoMatch As Boolean = True
            With ComponentData.ScenarioMgr
                ' There is no Exit For, so if several scenarios share the path, the last match
                ' wins. RenameIndex stays 0 only when nothing matches, and that case returns
                ' below.
                For i As Integer = 1 To .NumScenarios
                    If .Scenario(i).FullPath = ScenarioFullPath Then
                        ScenarioExists = True
                        RenameIndex = i
                    End If
                Next
            End With
            If Not ScenarioExists Then
                Return "Error: Invalid path"
            End If
            'Ensure that a scenario with the given name and path does not already exist
            With ComponentData.ScenarioMgr
                For i As Integer = 1 To .NumScenarios
                    ' The check also matches the scenario being renamed, so renaming a scenario to
                    ' its current name is rejected. And evaluates both comparisons on every pass.
                    If .Scenario(i).Name = NewName And .Scenario(i).Parent = .Scenario(RenameIndex).Parent Then
                        NoMatch = False
                    End If
                Next
            End With
            If Not NoMatch Then
                Return "Error: A scenario with the given name and path already exists"
            End If
            With ComponentData.ScenarioMgr
                Dim ScenMgrForm As ScenarioMgr_UC = FORMMDI.ScenarioMgrControl1
                Dim OrigName As String = ComponentData.ScenarioMgr.Scenario(RenameIndex).Name
                Dim OrigFullPath As String = ScenarioFullPath
                appdataIndex = ComponentData.ScenarioMgr.GetScenarioIndex(OrigFullPath)
                ' The workspace scenario is captured by index before the rename. The rename can
                ' change its stored path, so the old path string would no longer resolve; the
                ' index still does.
                Dim curNameIndex As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ScenMgrForm.WorkspaceScenarioPath)
                origNameIndex = curNameIndex

                ' Verify that NewName is not an illegal character.
                If NewName.Contains(ComponentData.ScenarioMgr.ScenarioPathSeparator) Then
                    Return "Error: `" & ComponentData.ScenarioMgr.ScenarioPathSeparator & "` is an illegal character for scenario names"
                End If

                ' Verify that NewName is not a number.
                Dim result As Single
                ' Single.TryParse uses the current culture and accepts forms such as "12", " 1.5 "
                ' and "1e3", so all of these are rejected as names.
                If Single.TryParse(NewName, result) Then Return "Error: The base scenario's name cannot be only numbers"

                ReturnCode = .RenameScenario(appdataIndex, NewName, False, False)
                If ReturnCode <> 0 Then
                    Return "Error: The scenario could not be renamed"
                End If

                ScenMgrForm.CurrentScenarioPath = .Scenario(appdataIndex).FullPath
                If ScenMgrForm.WorkspaceScenarioPath = OrigFullPath Then
                    ScenMgrForm.WorkspaceScenarioPath = ScenMgrForm.CurrentScenarioPath
                End If
                ' This runs after the conditional above and always wins. The workspace ends up as
                ' whichever scenario it was before, read back by index so its path reflects the
                ' rename.
                ScenMgrForm.WorkspaceScenarioPath = ComponentData.ScenarioMgr.Scenario(origNameIndex).FullPath

                ScenMgrForm.LoadScenarioTreeView()
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            End With
            Return ""
        End Function

        ''' <summary>
        ''' Clones the scenario at 'CloneFromFullPath' onto a new scenario at 'CloneToFullPath' 
        ''' </summary>
        ''' <param name="CloneFromFullPath">The full path for the scenario to be cloned.</param>
        ''' <param name="CloneToParentFullPath">The full path for the clone's desired parent.</param>
        ''' <param name="CloneName">The name for the clone to be created.</param>
        ''' <returns>Returns "" if successful, otherwise it returns an error message.</returns>
        ''' <remarks>
        ''' GET            : api/CloneScenario?CloneFromFullPath=FULL_PATH_HERE&CloneName=NAME_HERE.<br />
        ''' Method         : AFTAPI.AFTAPIService.AFTAPICloneScenario<br />
        ''' Name           : CloneScenario<br />
        ''' User Input     : CloneFromFullPath - Full path of scenario to clone. <br />
        '''                  CloneToFullPath   - The full path of clone's desired parent.<br />
        '''                  CloneName         - The name for the clone asset.<br />
        '''                  IncludeChildren   - Include all the children of the original (true, default) or only the original (false).<br />
        ''' User Output    : Success      - Empty string if successful. Error message otherwise.
        ''' </remarks>
        Public Function AFTAPICloneScenario(CloneFromFullPath As String, CloneToParentFullPath As String, CloneName As String, Optional IncludeChildren As Boolean = True) As String Implements AFTAPI.IAFTAPI.AFTAPICloneScenario
            Dim CloneFromIndex, CloneToIndex As Integer
            Dim CloneFromExists As Boolean = False
            Dim CloneToExists As Boolean = False
            Dim NoMatch As Boolean = True
            With ComponentData.ScenarioMgr
                For i As Integer = 1 To .NumScenarios
                    If .Scenario(i).FullPath = CloneFromFullPath Then
                        CloneFromExists = True
                    End If
                    If .Scenario(i).FullPath = CloneToParentFullPath Then
                        CloneToExists = True
                    End If
                    If .Scenario(i).Name = CloneName And .Scenario(i).Parent = CloneToParentFullPath Then
                        NoMatch = False
                    End If
                Next
            End With
            If Not CloneFromExists Then
                Return "Error: Invalid original scenario path"
            End If
            If Not CloneToExists Then
                Return "Error: Invalid parent path"
            End If
            If Not NoMatch Then
                Return "Error: Scenario with given name and path already exists"
            End If
            ' Verify that CloneName is not an illegal character.
            If CloneName.Contains(ComponentData.ScenarioMgr.ScenarioPathSeparator) Then
                Return "Error: `" & ComponentData.ScenarioMgr.ScenarioPathSeparator & "` is an illegal character for scenario names"
            End If

            With ComponentData.ScenarioMgr
                'Set CloneFromIndex to scenario manager index of scenario to clone
                CloneFromIndex = .GetScenarioIndex(CloneFromFullPath)
                'Clone original to appdata
                Cursor.Current = Cursors.WaitCursor
                ' Pending edits to the current scenario are stored first, so the clone copies what
                ' the workspace shows.
                .UpdateCurrentScenario(True)
                ' The clone's scenario-manager index is used below to make the clone both current
                ' and workspace.
                CloneToIndex = .CloneScenario(CloneFromIndex, CloneToParentFullPath, IncludeChildren, CloneName)

            End With
            Dim ScenMgrForm As ScenarioMgr_UC = FORMMDI.ScenarioMgrControl1
            ScenMgrForm.CurrentScenarioPath = ComponentData.ScenarioMgr.Scenario(CloneToIndex).FullPath
            ScenMgrForm.WorkspaceScenarioPath = ComponentData.ScenarioMgr.Scenario(CloneToIndex).FullPath
            ScenMgrForm.LoadScenarioTreeView()
            ScenMgrForm.LoadSelectedScenario(ScenMgrForm.TVW_Scenarios, UpdateCurrentScenario:=False)
            ' Annotations are copied from the scenario that was cloned, not from the new parent's
            ' path.
            ComponentData.AnnotationMgr.SetShownAnnotSameAsScenario(CloneFromFullPath, ScenMgrForm.CurrentScenarioPath)
            Cursor.Current = Cursors.Default
            ' An existing erase-required flag is never downgraded. A clone on its own marks the
            ' model unsaved but keeps the output.
            If Not ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            Return ""
        End Function

        ''' <summary>
        ''' Promotes the given child to it's parent's location (in the scenario tree).
        ''' </summary>
        ''' <param name="ScenarioFullPath">The path of the child to be promoted.</param>
        ''' <returns>Returns "" if successful, otherwise it returns an error message.</returns>
        ''' <remarks>
        ''' GET            : api/PromoteScenario?ScenarioName=NAME_HERE.<br />
        ''' Method         : AFTAPI.AFTAPIService.AFTAPIPromoteScenario<br />
        ''' Name           : PromoteScenario<br />
        ''' User Input     : ScenarioName - Full path of scenario to promote. <br />
        ''' User Output    : Success      - Empty string if successful. Error message otherwise.
        ''' </remarks>
        Public Function AFTAPIPromoteScenario(ScenarioFullPath As String) As String Implements AFTAPI.IAFTAPI.AFTAPIPromoteScenario
            ' This lookup runs before the existence check, but the index is used only after that
            ' check passes.
            Dim ScenarioMgrIndexToPromote As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ScenarioFullPath)
            Dim NewCurrent As Integer
            Dim ScenarioExists As Boolean = False
            For i As Integer = 1 To ComponentData.ScenarioMgr.NumScenarios
                If ComponentData.ScenarioMgr.Scenario(i).FullPath = ScenarioFullPath Then
                    ScenarioExists = True
                    Exit For
                End If
            Next
            If Not ScenarioExists Then
                Return "Error: Invalid path"
            End If

            With ComponentData.ScenarioMgr
                'Save the changes made to the scenario that is about to be promoted (unconditional save. we expect the scenario to already be LDWed).
                .UpdateCurrentScenario(False, True)
                'Promote the child
                .PromoteChild(ScenarioMgrIndexToPromote)


                'Load the parent 
                NewCurrent = .GetScenarioIndex(ComponentData.ScenarioMgr.CurrentPathName)
                If NewCurrent > 0 Then
                    .BuildParentData(NewCurrent, False)
                    ' The promoted scenario is not reloaded here; only a different scenario that
                    ' became current is loaded.
                    If Not NewCurrent = ScenarioMgrIndexToPromote Then
                        .Scenario(NewCurrent).LoadScenario(False)
                    End If

                End If

            End With
            Dim ScenMgrForm As ScenarioMgr_UC = FORMMDI.ScenarioMgrControl1
            ' The index captured before PromoteChild is reused; its path is read only after
            ' promotion.
            ScenMgrForm.CurrentScenarioPath = ComponentData.ScenarioMgr.Scenario(ScenarioMgrIndexToPromote).FullPath

            If ScenMgrForm.WorkspaceScenarioPath = ScenarioFullPath Then
                'If the promoted child was workspace scenario, make its new parent the workspace scenario
                ScenMgrForm.WorkspaceScenarioPath = ScenMgrForm.CurrentScenarioPath
            End If
            ScenMgrForm.LoadScenarioTreeView()
            ScenMgrForm = Nothing
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            Return ""
        End Function

        ''' <summary>
        ''' Sets the current scenario to the scenario at the given path.
        ''' </summary>
        ''' <param name="Path">The path of the scenario to change to.</param>
        ''' <returns>Returns "" if successful, otherwise it returns an error message.</returns>
        ''' <remarks>
        ''' GET            : api/SetScenario?Path=PATH_HERE.<br />
        ''' Method         : AFTAPI.AFTAPIService.AFTAPISetScenario<br />
        ''' Name           : SetScenario<br />
        ''' User Input     : Path - Full path of scenario to change to. <br />
        ''' User Output    : Success      - Empty string if successful. Error message otherwise.
        ''' </remarks>
        Public Function AFTAPISetScenario(Path As String) As String Implements AFTAPI.IAFTAPI.AFTAPISetScenario
            Dim found As Boolean = False
            Dim I As Integer

            ' Every failure, including the not-found exception thrown below, comes back as the
            ' exception's message rather than propagating.
            Try
                'Search for the scenario
                For I = 1 To ComponentData.ScenarioMgr.NumScenarios
                    If ComponentData.ScenarioMgr.Scenario(I).FullPath = Path Then
                        found = True
                        Exit For
                    End If
                Next I
                If found Then
                    'If we found the scenario, change current scenario to it.
                    ComponentData.ScenarioMgr.SetScenario(Path)
                    ComponentData.ScenarioMgr.LoadNewScenario(Path, False, False, False)
                    FORMMDI.ScenarioMgrControl1.initialize()
                    ' The extra parentheses make VB pass Path by value, so FindScenarioNode cannot
                    ' change the caller's variable even if its parameter is ByRef.
                    FORMMDI.ScenarioMgrControl1.FindScenarioNode((Path), True)
                Else
                    'scenario does not exist. return error message.
                    Throw New Exception("Error: Invalid scenario path")
                End If
            Catch ex As Exception
                Return ex.Message
            End Try
            Return ""
        End Function

        ''' <summary>
        ''' Returns the current model file and the current scenario as XML.
        ''' </summary>
        ''' <returns>Returns the XML result string.</returns>
        Public Function AFTAPIGetCurrentModelAndScenario() As String Implements AFTAPI.IAFTAPI.AFTAPIGetCurrentModelAndScenario
            ReturnXML.BeginElement("Result", True)
            ReturnXML.AddFullElement("version", "1.0")
            ReturnXML.AddFullElement("modelFile", ProjectPathName)
            ReturnXML.AddFullElement("currentScenario", ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).FullPath)
            ' CStr of a Boolean gives "True" or "False".
            ReturnXML.AddFullElement("scenarioDefined", CStr(FORMMDI.ModelReady))
            ReturnXML.CloseAllOpenedElements()
            Return ReturnXML.ToString()
        End Function
#End Region


        ''' <summary>
        ''' Creates a new pipe. Returns -1 if the pipe cannot be created.
        ''' </summary>
        ''' <returns>Returns -1 if the pipe cannot be created; otherwise it returns 0.</returns>
        ''' <remarks>
        ''' Method = AFTAPI.AFTAPIService.CreateNewPipe<br />
        ''' Input  : PipeTag - Tag number for the new pipe<br />
        '''          FromX, FromY - X and Y coordinates for start of pipe<br />
        '''          ToX, ToY     - X and Y coordinates for end of pipe<br />
        ''' Output : None
        ''' </remarks>
        Private Function CreateNewPipe(PipeTag As Integer, FromX As Integer, FromY As Integer,
                                   ToX As Integer, ToY As Integer) As Integer
            Dim PipeIndex As Integer

            ' Or evaluates all three tests, so the tag register is queried even for a non-positive
            ' tag. A pipe is added only when adding is allowed and the tag is positive and unused.
            If Not Workspace_Mod.OKToAddNewPipe Or ComponentData.PipeTagRegister.GetObjIndexFromTag(PipeTag) <> 0 Or PipeTag <= 0 Then
                Return -1
            End If

            ' MaxPipeIndex is raised before the ReDim so the array's upper bound equals the new
            ' pipe's index. The array grows by exactly one slot.
            GlobalDeclarations.MaxPipeIndex += 1
            PipeIndex = GlobalDeclarations.MaxPipeIndex
            ReDim Preserve GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex)
            GlobalDeclarations.PipeObj(PipeIndex) = New Pipe_Cls
            GlobalDeclarations.PipeObj(PipeIndex).PipeIndex = GlobalDeclarations.MaxPipeIndex
            GlobalDeclarations.PipeObj(PipeIndex).ScenarioName = ComponentData.ScenarioMgr.CurrentPathName
            GlobalDeclarations.PipeObj(PipeIndex).Number = PipeTag
            ' This back-reference lets the diagram link find its pipe object.
            GlobalDeclarations.PipeObj(PipeIndex).GoPipe.AFTPipe = GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex)
            With GlobalDeclarations.FORMWorkspace
                .DiagramWS.AllowSelect = False
                .GoCurrentPipe = GlobalDeclarations.PipeObj(GlobalDeclarations.MaxPipeIndex).GoPipe
                .DiagramWS.Document.Add(.GoCurrentPipe)
                .DiagramWS.Document.LinksLayer.MoveBefore(Nothing, .GoCurrentPipe)

                Dim StartPoint As New PointF(FromX, FromY)
                Dim EndPoint As New PointF(ToX, ToY)
                ' Coordinates are snapped only when the view snaps after dragging. Otherwise the
                ' raw integers are used.
                If .DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.After Then
                    StartPoint = .DiagramWS.Grid.SnapPoint(StartPoint, .GoCurrentPipe, .DiagramWS)
                    EndPoint = .DiagramWS.Grid.SnapPoint(EndPoint, .GoCurrentPipe, .DiagramWS)
                End If
                ' The first point added is the From end and the second is the To end; swapping
                ' them reverses the pipe.
                CType(.GoCurrentPipe.RealLink, Northwoods.Go.GoStroke).AddPoint(StartPoint)  'From point
                CType(.GoCurrentPipe.RealLink, Northwoods.Go.GoStroke).AddPoint(EndPoint)    'To point
                If .DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                    .DiagramWS.AFTMouseDownAFTDiagramPipeRealLinks.Add(.GoCurrentPipe.RealLink)
                End If

                .DiagramWS.Selection.Clear()
                .DiagramWS.Selection.Add(.GoCurrentPipe)
            End With
        End Function
        Private Function CreateNewJct(JctType As JunctionTypeEnum, JctTag As Integer, XCoord As Integer, YCoord As Integer) As Integer
            Dim JctIndex As Integer
            Dim JunctionWasMoved As Boolean = False

            ' The same rule applies as for pipes: adding must be allowed and the tag must be
            ' positive and not already registered.
            If Not Workspace_Mod.OKToAddNewJunction Or ComponentData.JctTagRegister.GetObjIndexFromTag(JctTag) <> 0 Or JctTag <= 0 Then
                Return -1
            End If

            GlobalDeclarations.MaxJctIndex += 1
            JctIndex = GlobalDeclarations.MaxJctIndex

            ComponentData.CreateJctObject("", JctIndex, JctType, False, 1)
            GlobalDeclarations.JctObj(JctIndex).Number = JctTag
            With GlobalDeclarations.JctObj(JctIndex)
                .CenterX = XCoord
                .CenterY = YCoord
            End With

            With GlobalDeclarations.FORMWorkspace
                Workspace_Mod.LoadAndSetupJctIcon(JctIndex, .DiagramWS, True)
                Workspace_Mod.SetupObjectLabel(GlobalDeclarations.JctObj(JctIndex).GoJunction)
                GlobalDeclarations.JctObj(JctIndex).GoJunction.AFTLabel.Text = GlobalDeclarations.JctObj(JctIndex).LabelText
                GlobalDeclarations.JctObj(JctIndex).GoJunction.AFTAlignLabel(AFTDiagramAlign.TopCenter)
                GlobalDeclarations.JctObj(JctIndex).UpdateJctLabel(True)
                ' The undo set is closed before the snap move below, so the move and any later
                ' changes are not part of it.
                GlobalDeclarations.UndoRedoManager.FinalizeUndoSet()
                If ComponentData.WorkspacePref.SnapToGrid Then
                    Workspace_Mod.MoveJunctionOffAJunction(GlobalDeclarations.JctObj(JctIndex).GoJunction, .DiagramWS, JunctionWasMoved)
                End If
                ' JunctionWasMoved is read back here after MoveJunctionOffAJunction; it stays False when
                ' grid snapping is off.
                If JunctionWasMoved Then
                    'This is a quick fix to get the pointed junction out of the array without doing a major rewrite. It  
                    'reduces the function to an application crash just like what happens if the junction is just new'ed and 
                    'is not in the array
                    ReDim Preserve GlobalDeclarations.JctObj(GlobalDeclarations.JctObj.Length - 2)
                    Return -1
                End If
                ComponentData.ModelChangeEffect(-1, True)
                ' Auto-connect runs only while the object-status toolbar button is pressed.
                If GlobalDeclarations.FORMMenus.tb_View_ShowObjectStatus.Pressed Then
                    Call ComponentData.AutoConnectAll(True)
                End If

                Workspace_Mod.JctChangeEffect(JctIndex, True)
                SolveMod.SetModelStatus(False)
                .DiagramWS.Selection.Clear()
                GlobalDeclarations.FORMMDI.UpdateStatusBarObjectInfo()
            End With
        End Function

        ''' <summary>
        ''' This is ByRef so the fields set here reach the caller's value even if APIObjectInfo is a
        ''' structure.
        ''' </summary>
        Private Sub APIGetObjectData(ByRef ObjectInfo As FileIO_Mod.APIObjectInfo)
            If ObjectInfo.Type = AFTAPI.ObjectType.Pipe Then
                Dim index As Integer = PipeIndexFromTag(ObjectInfo.Tag)
                ' Any index below 1 means no pipe has this tag. Name "ERR" plus ObjError is the
                ' failure marker callers look for.
                If index < 1 Then
                    'No pipe with the given tag exists
                    ObjectInfo.Name = "ERR"
                    ObjectInfo.ObjError = "No Pipe with the given tag exists"
                    Exit Sub
                End If
                'Get the object's info
                ObjectInfo.Index = index
                ObjectInfo.Name = PipeObj(index).NumberAndName(True, 1, False)
            ElseIf ObjectInfo.Type = AFTAPI.ObjectType.Junction Then
                Dim IndexCopy As Integer
                IndexCopy = JctIndexFromTag(ObjectInfo.Tag)
                If IndexCopy < 1 Then
                    'No Junction with the given tag exists
                    ObjectInfo.Name = "ERR"
                    ObjectInfo.ObjError = "No Junction with the given tag exists"
                    Exit Sub
                End If

                ObjectInfo.Index = IndexCopy
                ObjectInfo.Name = JctObj(IndexCopy).NumberAndName(True, 1, False)
                ' JctType is filled only for junctions; pipes leave it untouched.
                ObjectInfo.JctType = JctObj(IndexCopy).JctType
            Else
                ' Types other than pipe and junction get the same "ERR" marker without a lookup.
                ObjectInfo.Name = "ERR"
                ObjectInfo.ObjError = "This object type is not supported by AFTAPI."
            End If
        End Sub

        Private Sub CalculateFluidProperties(Temperature As Double, Index As Integer)
            Dim DensityValue, ViscosityValue, VaporPressureValue As Single
            With ComponentData.CustomFluidObj(Index)
                'Get the density
                DensityValue = .GetDensityValue(Temperature, False)
                DensityValue = DensityValue * Units_Mod.Convert_To_lbm_ft3("lbm/ft3") * Units_Mod.Convert_From_lbm_ft3("lbm/ft3")
                ViscosityValue = .GetViscosityValue(Temperature, False)
                ViscosityValue = ViscosityValue * Units_Mod.Convert_To_lbm_p_sec_ft("lbm/s-ft") * Units_Mod.Convert_From_lbm_p_sec_ft("lbm/s-ft")
                VaporPressureValue = .GetVaporPressureValue(Temperature)
                'Convert back to psia
                VaporPressureValue = Units_Mod.ConvertPressure(VaporPressureValue, "psia", "psia", -1)
            End With

            'Hack: The fluid object is not connected to the system object like it should be. This is just a temporary
            'solution that should be removed once the fluid object is cleaned up.
            With ComponentData.SystemData.ProjectFluid(1)
                ' The unit strings must match the units the values below are stored in: lbm/ft3,
                ' lbm/s-ft and psia.
                .DensityUnits = "lbm/ft3"
                .ViscosityUnits = "lbm/s-ft"
                .VaporPressureUnits = "psia"
            End With
            With ComponentData.SystemData
                .Density = DensityValue
                .DensityUnits = "lbm/ft3"
                .Viscosity = ViscosityValue
                .ViscosityUnits = "lbm/s-ft"
                .VaporPressure = VaporPressureValue
                .VaporPressureUnits = "psia"
            End With
        End Sub

        Private Function CreateScenario(ParentPath As String, ChildName As String) As String
            Dim newIndex, parentIndex As Integer
            Dim ChildFullPath As String

            parentIndex = ComponentData.ScenarioMgr.GetScenarioIndex(ParentPath)

            Cursor.Current = Cursors.WaitCursor
            With ComponentData.ScenarioMgr
                ' The current scenario's edits are stored before the parent is copied into the
                ' child.
                .UpdateCurrentScenario(True)
                ' For example, ParentPath "Base" and ChildName "Hot" give "Base", then the
                ' separator, then "Hot".
                ChildFullPath = ParentPath & .ScenarioPathSeparator & ChildName

                Dim ReturnCode As Integer = .AddScenario(ChildName, ChildFullPath, ParentPath)
                newIndex = .GetScenarioIndex(ChildFullPath)
                ' Failure is either a nonzero AddScenario code or a path that still does not
                ' resolve. The cursor is restored before returning.
                If ReturnCode <> 0 Or newIndex = 0 Then
                    Cursor.Current = Cursors.Default
                    'Cannot insert child. Need to give an error message
                    Return "Error"
                End If

                Graphics.ClearVR()

                ' The child first takes a full copy of the parent, and its raw-data references are
                ' then set for the new index.
                .Scenario(newIndex).CopyMeFrom(.Scenario(parentIndex))
                .SetRawDataRefForScenarios(newIndex)
                ComponentData.AnnotationMgr.SetShownAnnotSameAsScenario(ParentPath, ChildFullPath)
                ' When the parent has no KBase output name, the child keeps whatever CopyMeFrom
                ' gave it. A name whose file is missing becomes "None".
                If Not CommonStrings.EmptyString(.Scenario(parentIndex).KBaseOutputFileName) Then
                    If CommonFiles.FileExists(.Scenario(parentIndex).KBaseOutputFileNameFullPath) Then
                        'get the new file name by searching for the first name in the BASEDIR that isn't being used
                        ComponentData.ScenarioMgr.GetNextKBaseFileName(newIndex)
                        FileCopy(.Scenario(parentIndex).KBaseOutputFileNameFullPath, .Scenario(newIndex).KBaseOutputFileNameFullPath)
                    Else
                        .Scenario(newIndex).KBaseOutputFileName = "None"
                    End If
                End If
            End With

            With FORMMDI.ScenarioMgrControl1
                .CurrentScenarioPath = ChildFullPath
                .WorkspaceScenarioPath = ChildFullPath
                .LoadScenarioTreeView()
                .LoadSelectedScenario(.TVW_Scenarios, UpdateCurrentScenario:=False)   'May require for both Current and Workspace
            End With

            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

            Cursor.Current = Cursors.Default
            Return ""
        End Function
        ''' <summary>
        ''' Writes the current model to a new location or overwrites the current model file.
        ''' </summary>
        ''' <returns>Returns a null string if the function succeedes, otherwise it returns an error string.</returns>
        ''' <remarks>
        ''' Method = AFTAPI.AFTAPIService.WriteModel<br />
        ''' Name   = WriteModel<br />
        ''' Input  : Name - file name for the model (without extension)<br />
        '''          Path - folder for the model file<br />
        '''          Overwrite - if the current model file should be overwritten.<br />
        ''' Output : An error message, or "" if successful.
        ''' </remarks>
        Private Function WriteModel(Name As String, Path As String, Optional Overwrite As Boolean = False) As String
            Dim DialogTitle As String = "Save As"
            Dim BuildFilter As String = "Arrow (*.aro)|*.aro"
            Dim BuildExt As String = ".aro"
            Dim WildCardExt As String = "*.aro"

            Dim ErrorEnum As AFTAPI.FileAccessErrorEnum
            Dim FilterIndex As Integer
            Try
                'Save the model
                If Overwrite Then
                    'Overwrite the current model
                    Call Dialog_Mod.SaveBuildFile(0, 0, True, False, True, Nothing)
                Else
                    ' For example, Path "Models" and Name "Plant" give "Models\Plant.aro".
                    Dim fullPath As String = Path & "\" & Name & BuildExt
                    Dim fi As New FileInfo(fullPath)
                    ' The checks run in order: the folder must exist, the file must not exist, and
                    ' the file must not be locked. Only the first failing check is reported.
                    If Not Directory.Exists(Path) Then
                        ErrorEnum = AFTAPI.FileAccessErrorEnum.InvalidPath
                    ElseIf File.Exists(fullPath) Then
                        ErrorEnum = AFTAPI.FileAccessErrorEnum.FileAlreadyExists
                    ElseIf IsFileOpen(fi) Then
                        ErrorEnum = AFTAPI.FileAccessErrorEnum.FileInUse
                    Else
                        ErrorEnum = AFTAPI.FileAccessErrorEnum.NoErr
                    End If
                    ' Throwing here sends the mapped message through the Catch below as the return
                    ' value.
                    If ErrorEnum <> AFTAPI.FileAccessErrorEnum.NoErr Then Throw New Exception(CStr(ErrEnumToStr(ErrorEnum)))
                    ' WildCardExt is reused to hold the bare file name, for example "Plant.aro",
                    ' which becomes ProjectName.
                    WildCardExt = Name & BuildExt
                    FilterIndex = WildCardExt.Length
                    'Save As a different model
                    ProjectPathName = fullPath
                    ProjectName = WildCardExt
                    ComponentData.GeneralPref.NumBackups = -ComponentData.GeneralPref.NumBackups
                    If Path.Length = 0 Then
                        fullPath = Nothing
                    End If

                    Call Dialog_Mod.SaveBuildFile(0, 0, True, False, True, fullPath)
                    ' The lock is taken only on the Save As path, after the new file has been
                    ' written.
                    Call Dialog_Mod.LockBuildFile(True, "")
                End If
            Catch ex As Exception
                Return ex.Message
            End Try
            Return ""
        End Function
        Private Function IsFileOpen(ByVal file As FileInfo) As Boolean
            Dim stream As FileStream = Nothing

            Try
                'attempts to open the file
                stream = file.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                stream.Close()
            Catch ex As Exception
                ' Only a sharing or lock violation counts as "open". A missing file or any other
                ' failure falls through and reports False.
                If TypeOf ex Is IOException AndAlso IsFileLocked(ex) Then Return True
            End Try
            Return False
        End Function

        Private Function IsFileLocked(ByVal exception As Exception) As Boolean
            ' The low 16 bits of the HRESULT hold the Win32 error code; for example, 0x80070020
            ' masked with 0xFFFF gives 32. Codes 32 and 33 are the Win32 sharing-violation and
            ' lock-violation errors.
            Dim errorCode = System.Runtime.InteropServices.Marshal.GetHRForException(exception) And ((1 << 16) - 1)
            Return errorCode = 32 OrElse errorCode = 33
        End Function

        Private Sub BuildObjectXML(ObjInfo As FileIO_Mod.APIObjectInfo)
            Dim type As String

            ReturnXML.BeginElement("Object", True)
            If ObjInfo.Type = AFTAPI.ObjectType.Pipe Then
                type = "Pipe"
            Else
                ' Every type other than Pipe is labelled "Junction".
                type = "Junction"
            End If
            ReturnXML.AddFullElement("type", type)
            ReturnXML.AddFullElement("tag", ObjInfo.Tag)
            ReturnXML.AddFullElement("name", ObjInfo.Name)
            ReturnXML.EndElement(True)
        End Sub

        Private Sub BuildTransientObjectXML(ObjInfo As FileIO_Mod.APIObjectInfo)
            Dim type As String

            ReturnXML.BeginElement("Object", True)
            If ObjInfo.Type = AFTAPI.ObjectType.Pipe Then
                type = "Pipe"
            Else
                type = "Junction"
            End If
            ReturnXML.AddFullElement("type", type)
            ReturnXML.AddFullElement("tag", ObjInfo.Tag)
            ' Only pipes have sections, so junctions get no section element.
            If ObjInfo.Type = AFTAPI.ObjectType.Pipe Then
                ReturnXML.AddFullElement("section", ObjInfo.PipeSection)
            End If
            ReturnXML.AddFullElement("name", ObjInfo.Name)
            ReturnXML.EndElement(True)
        End Sub

        ''' <summary>
        ''' No enclosing element is opened here, so these elements go into whatever element the
        ''' caller has open.
        ''' </summary>
        Private Sub BuildAuxParameterXML(SetInfo As FileIO_Mod.APISetInfo)
            ReturnXML.AddFullElement("type", "Direct Assignment")
            Dim attributes As New Dictionary(Of String, String)
            attributes.Add("type", SetInfo.ParamInfo.DataType)
            ReturnXML.AddFullElement("previousValue", SetInfo.ParamPreviousValue, attributes)
            ReturnXML.AddFullElement("userValue", SetInfo.UserValue, attributes)
        End Sub

        Private Sub BuildParameterXML(ParamInfo As FileIO_Mod.APIParameterInfo, IsGet As Boolean)
            Dim attributes As New Dictionary(Of String, String)
            ' A get reports the output-parameter id, and a set reports the change-parameter id.
            attributes.Add("id", If(IsGet, ParamInfo.OutputParamEquivalentID, ParamInfo.ChangeParamEquivalentID))
            ReturnXML.BeginElement("Parameter", True, attributes)
            ReturnXML.AddFullElement("name", ParamInfo.Name)
            ' The dictionary is cleared so the "id" attribute does not carry over onto the value
            ' element.
            attributes.Clear()
            attributes.Add("type", ParamInfo.DataType)
            ReturnXML.AddFullElement("value", ParamInfo.Value, attributes)
            ReturnXML.AddFullElement("units", ParamInfo.ReturnUnits)
            ReturnXML.AddFullElement("timestep", ParamInfo.TimeStep)
            ReturnXML.EndElement(True)

        End Sub
        Private Sub BuildMaxMinParameterXML(ParamInfo As FileIO_Mod.APIParameterInfo, IsGet As Boolean)
            Dim attributes As New Dictionary(Of String, String)
            attributes.Add("id", If(IsGet, ParamInfo.OutputParamEquivalentID, ParamInfo.ChangeParamEquivalentID))
            ReturnXML.BeginElement("Parameter", True, attributes)
            ReturnXML.AddFullElement("name", ParamInfo.Name)
            attributes.Clear()
            attributes.Add("type", ParamInfo.DataType)
            ' The type attribute is written only on maxValue, not on minValue.
            ReturnXML.AddFullElement("maxValue", ParamInfo.MaxValue, attributes)
            ReturnXML.AddFullElement("maxValuePipeSection", ParamInfo.MaxPipeSection)
            ReturnXML.AddFullElement("maxTime", ParamInfo.MaxTime)
            ReturnXML.AddFullElement("minValue", ParamInfo.MinValue)
            ReturnXML.AddFullElement("minValuePipeSection", ParamInfo.MinPipeSection)
            ReturnXML.AddFullElement("minTime", ParamInfo.MinTime)
            ReturnXML.AddFullElement("units", ParamInfo.ReturnUnits)
            ReturnXML.EndElement(True)
        End Sub

    End Class

End Module
