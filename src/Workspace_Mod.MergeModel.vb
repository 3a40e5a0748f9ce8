' Holds workspace routines that lock the current selection, fill a fluid combo box, find the
' lowest-numbered selected junction or pipe, and merge another model file into the open workspace.
' All of them work on shared module state: the SelectedObjs selection lists, the 1-based JctObj
' and PipeObj arrays, and MaxJctIndex and MaxPipeIndex. MergeModel first checks the file header,
' version and demo status, and reads the scenario count. It then appends junctions and then pipes
' after the current maximum indices. Next it renumbers any merged tags that clash through the tag
' registers, handles raw data references and selects the merged objects. The offsets captured
' before anything is created are what let the cancel path delete exactly the appended objects.
#Region "Imports"

Imports Northwoods.Go
Imports ParametricDataDotNetStandard

#End Region

Partial Module Workspace_Mod

#Region "Workspace Module Code"

    ''' <summary>
    ''' Applies LockFlag to every selected junction, pipe and annotation and records them for undo.
    ''' CBool turns 0 into False and any other value into True. FromUndo True skips recording, so
    ''' replaying an undo does not push a new action.
    ''' </summary>
    Private Sub Lock_Object(ByRef LockFlag As Integer, Optional ByVal FromUndo As Boolean = False)

        ' In EXE_Mode an error on one object does not abort the loops, so the remaining objects
        ' are still processed.
        If EXE_Mode Then
            On Error Resume Next    '  Can't allow bomb out when project is EXE version!!
        End If

        Dim PipeIndex As Integer, JctIndex As Integer, AnnotationIndex As Integer, n As Integer, X As Integer

        ' These lists feed the single undo action, so one undo restores the whole group.
        Dim PipeList As New List(Of Integer), JctList As New List(Of Integer), AnnotationList As New List(Of Integer)

        ' Selection accessors are 1-based, so the loop runs from 1 to N and does nothing when N is
        ' 0.
        N = SelectedObjs.NumSelectedJcts
        For X = 1 To N
            JctIndex = SelectedObjs.GetSelectedJct(X)
            JctObj(JctIndex).Locked = CBool(LockFlag)
            ' Junctions are recorded by tag Number, not by array index; annotations below are
            ' recorded by their manager index instead.
            JctList.Add(JctObj(JctIndex).Number)
        Next X

        N = SelectedObjs.NumSelectedPipes
        For X = 1 To N
            PipeIndex = SelectedObjs.GetSelectedPipe(X)
            If Not (PipeObj(PipeIndex).Locked > 0) Then PipeObj(PipeIndex).Locked = CBool(LockFlag)
            ' Every selected pipe is added to the undo list, whatever the test above decided.
            PipeList.Add(PipeObj(PipeIndex).number)
        Next X

        N = SelectedObjs.NumSelectedAnnotations
        For X = 1 To N
            AnnotationIndex = SelectedObjs.GetSelectedAnnotation(X)
            ' Annotations receive the integer flag directly rather than through CBool.
            AnnotationMgr(AnnotationIndex).Locked = Lockflag
            AnnotationList.Add(AnnotationIndex)
        Next X

        ' The lock action and FinalizeUndoSet are issued together, which closes the set as one
        ' undoable step.
        If Not (FromUndo) Then
            UndoRedoManager.AddAction_LockObject(LockFlag, PipeList, JctList, AnnotationList, UndoRedoMgr.ActionSetTypeEnum.actionSetLockObject)
            UndoRedoManager.FinalizeUndoSet(False)
        End If

    End Sub

    ''' <summary>
    ''' Adds project fluids to combo control.  Under Tools for Viscosity calculator.
    ''' Also called from routines that branch into mixture fluid selection which reads fluids in/out of 
    ''' DB and adds to SystemData.NumberOfProjectFluids, which may change the mixture fluid.
    ''' </summary>
    ''' <param name="Combo">The combo control to which the project fluids will be added.</param>
    ''' <remarks>Called from FormInputs_Mod and VisCalc_Mod</remarks>
    Friend Sub Load_ProjectFluids(ByVal Combo As RENVEVIAComboBox)

        'Anytime there is a branch into mixture editor where mixture was added to SystemData.ProjectFluids, need 
        'to come back here (when closing mixture calculator) to reset the value downstream

        Dim f As Integer

        With Combo
            .BindStart()
            ' With Access or SQLServer only a single fluid is listed, with item value -1. With
            ' JSON sources every fluid is listed with its 1-based position as value, so a list of
            ' Water, then a mixture Brine, gives "Water" with value 1 and "Brine (mixture)" with
            ' value 2.
            Select Case SystemData.DatabaseSource
                Case ConnectionEnum.Access, ConnectionEnum.SQLServer
                    ' Under Access or SQLServer, nothing is added when the project has more than
                    ' one fluid.
                    If SystemData.NumberOfProjectFluids = 1 Then
                        If Not EmptyString(SystemData.ProjectFluid(1).FluidName) Then
                            .RENVEVIAListAdd(SystemData.ProjectFluid(1).FluidName, -1)
                        End If
                    End If
                Case ConnectionEnum.JSON, ConnectionEnum.JSON_API
                    For f = 1 To SystemData.NumberOfProjectFluids
                        ' A CPMixtureNumber other than zero marks the fluid as a mixture and adds
                        ' the suffix to its display name.
                        If SystemData.ProjectFluid(f).CPMixtureNumber = 0 Then
                            .RENVEVIAListAdd(SystemData.ProjectFluid(f).FluidName, f)
                        Else
                            .RENVEVIAListAdd(SystemData.ProjectFluid(f).FluidName & " (mixture)", f)
                        End If
                    Next f
            End Select
            .BindEnd()
        End With

        'Select first item in the list
        If SystemData.NumberOfProjectFluids > 0 And Combo.RENVEVIAList.Count > 0 Then
            ' Selection needs at least one listed item, so an Access fluid with an empty name
            ' leaves the combo with no selection.
            Combo.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Low tag is the tag for the junction with the lowest tag or label number
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Only called by Plot1 options</remarks>
    Friend Function LowTagJctIndex()

        Dim n As Integer, i As Integer, JctIndex As Integer
        Dim LowTag As Integer

        ' Returns 0 when no listed junction qualifies. The 99999 start means only numbers below
        ' 99999 can win. Selected numbers 12, 5 and 30 return the index of junction 5, and the
        ' strict less-than keeps the first one found on a tie.
        LowTagJctIndex = 0
        LowTag = 99999

        n = SelectedObjs.NumSelectedJcts
        For i = 1 To n
            JctIndex = SelectedObjs.GetSelectedJct(i)
            ' Skips index 0 and junctions whose Selected flag is clear, even when they appear in
            ' the selection list.
            If JctIndex > 0 Then
                If JctObj(JctIndex).Selected Then
                    If JctObj(JctIndex).Number < LowTag Then
                        LowTag = JctObj(JctIndex).Number
                        LowTagJctIndex = JctIndex
                    End If
                End If
            End If
        Next i

    End Function

    ''' <summary>
    ''' Low tag is the tag for the pipe with the lowest tag or label number
    ''' Called from PlotX_Mod and several resequencing routines
    ''' </summary>
    ''' <returns></returns>
    Friend Function LowTagPipeIndex() As Integer

        Dim i As Integer, n As Integer, PipeIndex As Integer, LowTag As Integer

        ' Same search as LowTagJctIndex, over pipes. With no qualifying pipe the result stays 0.
        LowTagPipeIndex = 0
        LowTag = 99999

        n = SelectedObjs.NumSelectedPipes
        For i = 1 To n
            PipeIndex = SelectedObjs.GetSelectedPipe(i)
            ' Only entries with a positive index and a set Selected flag are compared.
            If PipeIndex > 0 Then
                If PipeObj(PipeIndex).Selected Then
                    If PipeObj(PipeIndex).Number < LowTag Then
                        LowTag = PipeObj(PipeIndex).Number
                        LowTagPipeIndex = PipeIndex
                    End If
                End If
            End If
        Next i

    End Function

    ''' <summary>
    ''' Merge one model file into another.  Called from Menu Bar
    ''' </summary>
    ''' <param name="wrkspace"></param>
    Friend Sub MergeModel(ByVal wrkspace As AFTDiagram)

        '-----------------------------------------------
        'Select a model file and merge in with current
        '-----------------------------------------------

        Dim JctOffset As Integer, PipeOffset As Integer
        Dim LineLast As String, FVersionNumber As Single, TempString As String, FileName As String, MergeFileName As String
        Dim NumJctMerge As Integer, NumPipeMerge As Integer, FileIndex As Integer, i As Integer, Index As Integer, DataFileIndex As Integer
        Dim NumDataSetsMerge As Integer, Value As DialogResult, TempJct As Integer, TempPipe As Integer, RawDataFileNameOnFile As Boolean
        Dim X As Integer, LabelIndex As Integer, DataIndex As Integer, DelIndex As Integer
        Dim MergeSetNames() As String, MergeFileNames() As String, MergeControlFileNames() As String, MergeSetExists() As Boolean

        Dim msg As String

        Const SepType As Integer = 0

        ' Demo option 1 refuses before any file dialog opens, so nothing is read or created.
        If DemoType = 1 Then
            Cursor.Current = Cursors.Default
            msg = "Cannot merge input files with Demo Option 1."
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub
        End If

        ' Everything that follows runs only when the user confirms a file.
        If Dialog_Mod.BrowseToFile("Merge Model", MergeFileName, FileName) = DialogResult.OK Then

            Cursor.Current = Cursors.WaitCursor
            ' These offsets mark where the appended objects begin. The cancel path trims back to
            ' them.
            JctOffset = MaxJctIndex
            PipeOffset = MaxPipeIndex

            Dim MergeIsBadDemoFile As Boolean
            Dim MergeIsDemoFile As Integer

            FileIndex = FreeFile()
            NewFileOpen(FileIndex, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, OpenAccess.Read) 'Open file for reading  
            ' The first line of a model file is its header, which identifies the application and
            ' the format version.
            LineLast = NewLineInput(FileIndex)

            'Need to make sure input file is valid file
            If LineLast.Contains("AFT ") Then
                ' Drops the first four characters once the prefix is found, then trims, so the
                ' header reads as the upper-case application name followed by " VERSION".
                LineLast = LineLast.Substring(4)
            End If
            LineLast = LineLast.Trim

            'Need to check that LineLast starts with the application name
            TempString = GlobalDeclarations.AFTAppName.ToUpper & " VERSION"
            ' A mismatch closes the file and stops before any object is created.
            If Not LineLast.StartsWith(TempString) Then

                Cursor.Current = Cursors.Default
                msg = "Input file is not an " & GlobalDeclarations.AFTAppName & " input file."
                Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                Exit Sub

            End If

            LineLast = LineLast.Substring(TempString.Length)    'Should be left with version number
            ' Val reads the leading numeric text left after the prefix. A remainder of " 9.0"
            ' becomes 9.0, and text that is not numeric gives 0, which is then rejected as older.
            FVersionNumber = CSng(Val(LineLast))

            'Only merge file if it is at same revision level
            If FVersionNumber < GetAppVersion("") Then
                NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                Cursor.Current = Cursors.Default
                msg = "Merge file is in an older " & GlobalDeclarations.AFTAppName & " format. First open the file separately and save it in version " & Format(GetAppVersion(""), "#.0") & " format before merging."
                Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                Exit Sub
            End If

            ' Newer formats are merged only when the user answers Yes.
            If FVersionNumber > GetAppVersion("") Then

                Cursor.Current = Cursors.Default
                msg = "Input file is from a later version of " & GlobalDeclarations.AFTAppName & " than " & Format(GetAppVersion(""), "#.0") & ", which you are currently running."
                msg = msg & " Thus the file format may not be consistent with " & GlobalDeclarations.AFTAppName & " " & Format(GetAppVersion(""), "#.0") & ". Do you want to try"
                msg = msg & " to merge the file anyway?"

                Value = Common_Mod.ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

                If Value = DialogResult.No Then
                    NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                    Exit Sub
                End If

            End If
            MergeIsBadDemoFile = False
            ' A positive result means the file came from the demo and is refused. A negative
            ' result sets the bad-demo flag, which selects the heading spelled with two spaces.
            ' Zero means a normal file.
            MergeIsDemoFile = Dialog_Mod.CheckForDemo2File(FileIndex)

            If MergeIsDemoFile > 0 Then
                Cursor.Current = Cursors.Default
                msg = "Cannot merge file created in the " & GlobalDeclarations.AFTAppName & " Demo."
                Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                Exit Sub
            End If

            If MergeIsDemoFile < 0 Then
                MergeIsBadDemoFile = True
            End If

            If MergeIsBadDemoFile Then
                TempString = "[SCENARIO  MANAGER]"
                NEWFindHeading(FileIndex, TempString, MergeIsDemoFile, False, False)
            Else
                TempString = "[SCENARIO MANAGER]"
                NEWFindHeading(FileIndex, TempString, MergeIsDemoFile, False, False)
            End If
            TempString = "Number of Scenarios"
            NEWReadNumberOfItems(FileIndex, TempString, NumDataSetsMerge, MergeIsDemoFile, False)
            ' Any nonzero status after reading the scenario count goes to MergeError, which closes
            ' the file and rolls back.
            If MergeIsDemoFile <> 0 Then GoTo MergeError
            ' Only the "SCENARIO #1" sections are read below, so with several scenarios the user
            ' must agree to merge just the base one.
            If NumDataSetsMerge > 1 Then
                msg = "You have chosen a model that contains more than one scenario. Only the Base Scenario will be merged into the current model. See the documentation for information on how to merge in other scenarios. Do you want to continue?"
                Value = Common_Mod.ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                If Value = DialogResult.No Then
                    NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                    Exit Sub
                End If
            End If

            'Junctions----------------------------------------------------
            JctOffset = MaxJctIndex
            TempString = "[JUNCTIONS -- SCENARIO #1"
            NEWFindHeading(FileIndex, TempString, MergeIsDemoFile, True, False)
            ' Only a positive status aborts here.
            If MergeIsDemoFile > 0 Then GoTo MergeError
            TempString = "NumberOfJunctions"
            NEWReadNumberOfItems(FileIndex, TempString, NumJctMerge, MergeIsDemoFile, False)
            ' Capacity is checked before any junction is created, so refusing leaves the model
            ' unchanged.
            If MaxJctIndex + NumJctMerge > GlobalDeclarations.MaxAllowedJcts Then
                Cursor.Current = Cursors.Default
                msg = "This merge process cannot be performed because it will result in more than"
                msg = msg & " the maximum number of junctions on the Workspace (Max = " & ToSTR(GlobalDeclarations.MaxAllowedJcts) & ")."
                Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                Exit Sub
            End If

            ' Each line after the count describes one junction. MaxJctIndex is raised at the start
            ' of each pass, so it always equals i while that junction is built.
            For i = JctOffset + 1 To JctOffset + NumJctMerge

                ' Create the new Junction Object and increment the Maxjctindex
                MaxJctIndex = MaxJctIndex + 1
                LineLast = NewLineInput(FileIndex)
                CreateJctObject(LineLast, i, TempJct, False, MergeIsDemoFile)
                ' The file's version is passed so the line is parsed in the format it was written
                ' in.
                JctObj(i).ParseData(LineLast, False, appNumbers.appNumberCurrent, FVersionNumber, -1)
                LoadAndSetupJctIcon(i, wrkspace, False, 0, 0, False)
                JctObj(i).UpdateJctLabel(True)
                SetupObjectLabel(JctObj(i).GoJunction)
                ' Merged junctions always start unlocked, whatever the source file held.
                JctObj(i).Locked = False

            Next i

            'Pipes----------------------------------------------------
            PipeOffset = MaxPipeIndex

            TempString = "[PIPES -- SCENARIO #1"
            NEWFindHeading(FileIndex, TempString, MergeIsDemoFile, True, False)
            If MergeIsDemoFile > 0 Then GoTo MergeError
            TempString = "NumberOfPipes"
            NEWReadNumberOfItems(FileIndex, TempString, NumPipeMerge, MergeIsDemoFile, False)
            ' Junctions already exist at this point, so the failure goes to CancelMerge to delete
            ' them. NumPipeMerge is zeroed because no pipes were created.
            If MaxPipeIndex + NumPipeMerge > GlobalDeclarations.MaxAllowedPipes Then
                Cursor.Current = Cursors.Default
                msg = "This merge process cannot be performed because it will result in more than"
                msg = msg & " the maximum number of pipes on the Workspace (Max = " & ToSTR(GlobalDeclarations.MaxAllowedPipes) & ")."
                Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
                NumPipeMerge = 0
                GoTo CancelMerge
            End If

            'Redim 1 more element than needed (to keep with convention)
            ReDim Preserve PipeObj(MaxPipeIndex + NumPipeMerge)
            For i = PipeOffset + 1 To PipeOffset + NumPipeMerge

                MaxPipeIndex = MaxPipeIndex + 1
                ' Each merged pipe gets its own array index and belongs to the current scenario
                ' path.
                PipeObj(i) = New Pipe_Cls
                PipeObj(i).PipeIndex = i
                PipeObj(i).ScenarioName = ScenarioMgr.CurrentPathName
                LineLast = NewLineInput(FileIndex)
                PipeObj(i).ParseData(LineLast, appNumbers.appNumberCurrent, FVersionNumber)
                ' The Go link is added to the workspace diagram document, then repositioned within
                ' the links layer.
                FORMWorkspace.DiagramWS.Document.Add(PipeObj(i).GoPipe)
                PipeObj(i).Locked = False
                PipeObj(i).Selected = False
                FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, PipeObj(i).GoPipe)

                PipeObj(i).GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)

                ' MaxPipeIndex equals i after the increment, so the Go link points back to its own
                ' Pipe_Cls object.
                PipeObj(i).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)
                SetupObjectLabel(PipeObj(i).GoPipe)
                PipeObj(i).GoPipe.SetPipeProperties(FORMWorkspace.DiagramWS)

                PipeObj(i).UpdateLabel(True)

            Next i   ' Read the Pipes

            'Fix MaxDia and MinDia
            Call FindMaxMinDia()

            ' The file is closed here. Tag conflicts are resolved from the objects now in memory.
            NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)

            RawDataFileNameOnFile = False

            'Now, determine if any of the merge file tags conflict with the current model

            'Jct's---------------------------------------------

            'Points to the first merged junction
            If MaxJctIndex > JctOffset Then
                For i = JctOffset + 1 To MaxJctIndex
                    ' A clash means another object already uses the number. The merged junction
                    ' gets a free number from FindAvailJctNum.
                    If JctTagRegister.IsTagOKToUse(JctObj(i).Number) = False Then

                        'Need to change tag of merge file to resolve conflict
                        TempJct = JctObj(i).Number
                        Index = FindAvailJctNum(-1)
                        JctObj(i).UpdateTagOnly(Index)
                        DataFileIndex = JctObj(i).ImageIndex
                        LabelIndex = JctObj(i).WSLabelIndex
                        'Change all pipe numbers of old number to new number
                        For TempPipe = PipeOffset + 1 To MaxPipeIndex
                            If PipeObj(TempPipe).UpstreamJctLabel = TempJct Then PipeObj(TempPipe).UpstreamJctLabel = Index
                            If PipeObj(TempPipe).DownstreamJctLabel = TempJct Then PipeObj(TempPipe).DownstreamJctLabel = Index
                        Next TempPipe  'Change pipe titles for this junction
                    Else
                        'Make registry reflect the current tag number since we know it is available
                        JctTagRegister.ChangeTag(0, JctObj(i).Number, ScenarioMgr.CurrentPathName, i, JctObj(i).JctType)
                    End If
                    JctObj(i).UpdateJctLabel(True)
                    UpdateObjectLabel(JctObj(i).GoJunction)
                    ' Sets RawDataFileNameOnFile when any merged junction names a raw data file. A
                    ' pump is checked config by config and stops at the first name found.
                    With JctObj(i)
                        If .JctType = CompTypes.cJPUMP Then
                            With .JPump
                                For X = 1 To .NumConfigs
                                    If Not (EmptyString(.PumpConfig(X).RawDataFileName)) Then
                                        RawDataFileNameOnFile = True
                                        Exit For
                                    End If
                                Next X
                            End With
                        Else
                            If Not EmptyString(.RawDataFileName) Then RawDataFileNameOnFile = True
                        End If
                    End With
                Next i
            End If
            'Pipes
            If MaxPipeIndex > PipeOffset Then
                For i = PipeOffset + 1 To MaxPipeIndex
                    With PipeObj(i)
                        ' Same clash rule for pipes. ChangeJctsOnNumChange receives the old and
                        ' new numbers so references follow the renumbering.
                        If PipeTagRegister.IsTagOKToUse(.Number) = False Then

                            TempPipe = .Number
                            Index = FindAvailPipeNum(-1)
                            .UpdateTagOnly(Index)
                            LabelIndex = .WSLabelIndex
                            PipeObj(i).ChangeJctsOnNumChange(TempPipe, Index)

                        Else
                            'Make registry reflect the current tag number since we know it is available
                            PipeTagRegister.ChangeTag(0, PipeObj(i).Number, ScenarioMgr.CurrentPathName, i, 0)
                        End If
                    End With
                    PipeObj(i).UpdateLabel(True)
                Next i
            End If


            'Raw Data sets are special case
            If RawDataFileNameOnFile Then

                'Open File for reading
                FileIndex = FreeFile()
                NewFileOpen(FileIndex, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, Nothing)
                TempString = "[RAW DATA SETS]"
                NEWFindHeading(FileIndex, TempString, MergeIsDemoFile, False, False)
                TempString = "Number Raw Data Sets"
                ' TempPipe is reused here as the count of raw data sets. A nonzero status forces
                ' it to 0, so no list is read.
                NEWReadNumberOfItems(FileIndex, TempString, TempPipe, MergeIsDemoFile, False)
                If MergeIsDemoFile <> 0 Then TempPipe = 0
                'Read the raw data sets in list
                If TempPipe > 0 Then

                    ' Arrays are sized to the count and used from index 1.
                    ReDim MergeSetNames(TempPipe), MergeFileNames(TempPipe), MergeControlFileNames(TempPipe), MergeSetExists(TempPipe)

                    For i = 1 To TempPipe

                        MergeSetNames(i) = NewLineInput(FileIndex)
                        Index = 1
                        ' Each list line is split from position 1 with separator type 0, and the
                        ' file name goes into MergeFileNames.
                        GetStringData(MergeSetNames(i), Index, SepType, MergeFileNames(i), MergeIsDemoFile, True)
                        MergeSetExists(i) = False ' Initially, we know that it does not exist already
                    Next i

                End If

                ' A nonempty raw data name is kept when DataIndex is positive and otherwise set to
                ' "None". Pumps always go through SetRawDataReferences afterward; other junctions
                ' do so only when the name is kept.
                For i = JctOffset + 1 To MaxJctIndex
                    With JctObj(i)
                        If .JctType = CompTypes.cJPUMP Then
                            With .JPump
                                For X = 1 To .NumConfigs
                                    If Not (EmptyString(.PumpConfig(X).RawDataFileName)) Then
                                        'Is it a valid match to an existing raw data set?
                                        If DataIndex > 0 Then
                                        Else
                                            'Point to NONE
                                            .PumpConfig(X).RawDataFileName = "None"
                                        End If
                                    End If
                                Next X
                            End With
                            SetRawDataReferences(i)
                        Else
                            If Not EmptyString(.RawDataFileName) Then
                                If DataIndex > 0 Then
                                    SetRawDataReferences(i)
                                Else
                                    .RawDataFileName = "None"
                                End If
                            End If
                        End If
                    End With
                Next i
                NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
            End If

            'Clean up registry
            JctTagRegister.CleanUpDeletedTags(False)
            PipeTagRegister.CleanUpDeletedTags(False)

            With FORMWorkspace
                ' Focus is moved only when the workspace can take it.
                If .Enabled And .Visible Then .Focus()
            End With

            FORMMDI.SetActiveForm(FORMWorkspace)

            ' Auto-connect runs first and the selection is cleared. Then only the merged junctions
            ' and pipes are flagged Selected, so the user can drag them as one group.
            AutoConnectAll(False, False)
            NoItemsSelected(False)

            'Select list contains JctOffset+1 to MaxJctIndex
            For i = JctOffset + 1 To MaxJctIndex
                DataFileIndex = JctObj(i).ImageIndex
                JctObj(i).Selected = True
            Next i

            For i = PipeOffset + 1 To MaxPipeIndex
                PipeObj(i).Selected = True
            Next i
            ' The selection arrays are rebuilt after the Selected flags are set, and the diagram
            ' is redrawn.
            SetSelectedArrays()
            SetSelectedArraysForDiagram()
            FORMWorkspace.DiagramWS.Invalidate()
            UpdateEditMenus()

            NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)

            ModelChangeEffect(-1, False, False)
            SetModelStatus(False, False, True)   ' never ever return the model to valid status when merging a file.

            'Replace current inputs with new ones in the form
            FormInputFillData()
            LayerAddOrRemoveItems(False, -1)

            Cursor.Current = Cursors.Default

            msg = "Merge complete. Duplicate pipe and junction numbers in the merged model were changed to ensure no conflict with the current model."
            msg = msg & vbCrLf & vbCrLf & "Objects in the merged model have been automatically selected for ease of repositioning on the Workspace. It is best to grab a junction to move the selection of objects."
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub

' CancelMerge is reached from the pipe capacity check or from MergeError. It deletes pipes and
' then junctions, from the highest merged index down, and restores both maximum indices to the
' saved offsets.
CancelMerge:
            Err.Clear()
            Cursor.Current = Cursors.WaitCursor
            'Remove the merged objects again
            If NumPipeMerge > 0 Then
                ' The counts in effect at the jump decide what is removed. If an error hits the
                ' pipe heading after 5 junctions were built, only junctions JctOffset+5 down to
                ' JctOffset+1 are deleted.
                For i = PipeOffset + NumPipeMerge To PipeOffset + 1 Step -1
                    SwitchAndDelPipe(i, DelIndex, True)
                Next i
            End If
            If NumJctMerge > 0 Then
                For i = JctOffset + NumJctMerge To JctOffset + 1 Step -1
                    SwitchAndDelJct(i, DelIndex, False, True)
                Next i
            End If
            MaxJctIndex = JctOffset
            MaxPipeIndex = PipeOffset
            NoItemsSelected(False)
            Cursor.Current = Cursors.Default
            Exit Sub

' Closes the file and reports the failure, then falls into the rollback. If the failure came
' before any junction was created, both counts are 0 and nothing is deleted.
MergeError:
            NewFileClose(FileIndex, Nothing, Nothing, Nothing, Nothing)
            Cursor.Current = Cursors.Default
            msg = "An unknown error occurred during the merge process. Merge not performed."
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            GoTo CancelMerge

        End If

    End Sub

#End Region

    
End Module
