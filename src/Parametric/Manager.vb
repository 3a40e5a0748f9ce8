' Keeps the list of parametric studies and which one is selected, and runs the selected study
' against the model through the local API. Studies can be added, deleted, swapped, deep-copied and
' compared. The difference list is built here for the manager's own settings and handed to
' Study.GetDifferenceList for each study. RunForm first reads and records every independent input.
' It then loops: write the current independent values, start the solver, read the dependent
' outputs into the study's raw data, and advance until Study.IncrementIndices returns False.
' Finally it writes the recorded inputs back, processes the data and saves it as JSON.
' ParametricCancel and ParametricTransientFormStatusUpdate act only while SelectedStudy.IsRunning
' is True, which RunForm sets at its start and clears in its Finally block.
Imports System.IO
Imports System.Text
Imports ArrowEventArgs
Imports CodeBase.GlobalModelRoot
Imports CodeBase.AnalysisSetup.DataSection
Imports ParametricDataDotNetStandard.Generic

Namespace Parametric
Public Class Manager
    Public Property Version As System.Version = New System.Version(1, 0)
    'Flag to indicate if this study is run as parametric, or single case
    Public Property RunParametric As Boolean
    ''' <summary>
    ''' Index into Studies. AddAndSelectNewStudy points it at the new last entry,
    ''' DeleteSelectedStudy resets it to 0, and SwapStudies moves it along with the study it pointed
    ''' at.
    ''' </summary>
    Public Property SelectedStudyIndex As Integer
    Public ReadOnly Property Studies As List(Of Study) = New List(Of Study)

    ''' <summary>
    ''' Returns Nothing only for an empty list. Otherwise it indexes directly with
    ''' SelectedStudyIndex, so it relies on the methods that change the list to keep that index in
    ''' range.
    ''' </summary>
    Public ReadOnly Property SelectedStudy As Study
        Get
            Return If(Studies.Count > 0, Studies(SelectedStudyIndex), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Appends and selects in one step. For example, with two studies present the new one lands at
    ''' index 2 and SelectedStudyIndex becomes 2.
    ''' </summary>
    Friend Sub AddAndSelectNewStudy(ByVal studyName As String)
        Me.Studies.Add(New Study(studyName))
        Me.SelectedStudyIndex = Me.Studies.Count - 1
    End Sub

    ''' <summary>
    ''' Removes the study only when the index is below the count, then always selects the first
    ''' entry. For example, deleting index 2 of 3 leaves two studies with index 0 selected.
    ''' </summary>
    Friend Sub DeleteSelectedStudy()
        If Me.Studies.Count > Me.SelectedStudyIndex Then
            Me.Studies.RemoveAt(Me.SelectedStudyIndex)
            Me.SelectedStudyIndex = 0
        Else
            ' An index at or past the end means there is nothing to delete, and this is reported
            ' as an exception rather than ignored.
            Throw New InvalidOperationException("Attempted to delete a non-existent study.")
        End If
    End Sub

    ''' <summary>
    ''' Both indices are checked before the list is touched, so a rejected call leaves the order and
    ''' the selection unchanged.
    ''' </summary>
    Friend Sub SwapStudies(indexOne As Integer, indexTwo As Integer)
        If Me.Studies.Count <= indexOne Then Throw New ArgumentException("Swap index does not exist in study list", NameOf(indexOne))
        If Me.Studies.Count <= indexTwo Then Throw New ArgumentException("Swap index does not exist in study list", NameOf(indexTwo))

        ' Three-step exchange through a temporary reference, since assigning either slot first
        ' would lose the study it held.
        Dim placeholder = Me.Studies(indexOne)
        Me.Studies(indexOne) = Me.Studies(indexTwo)
        Me.Studies(indexTwo) = placeholder

        ' The selection follows the moved study. If index 1 was selected and studies 1 and 3 swap,
        ' the selection becomes 3, so SelectedStudy still returns the same object.
        If Me.SelectedStudyIndex = indexOne Then
            Me.SelectedStudyIndex = indexTwo
        ElseIf Me.SelectedStudyIndex = indexTwo Then
            Me.SelectedStudyIndex = indexOne
        End If
    End Sub

    ''' <summary>
    ''' Copies the same fields that IsEquivalentTo compares. Each study is rebuilt into a new Study
    ''' instance via Study.CopyMeFrom, so this manager holds its own Study objects rather than
    ''' references to the other manager's.
    ''' </summary>
    Friend Sub CopyMeFrom(otherManager As Manager)
        Me.RunParametric = otherManager.RunParametric
        Me.SelectedStudyIndex = otherManager.SelectedStudyIndex

        ' Clearing first makes the result mirror otherManager's study count instead of appending
        ' to any studies already here.
        Me.Studies.Clear()
        For Each otherStudy In otherManager.Studies
            Dim newStudy As New Study
            newStudy.CopyMeFrom(otherStudy)
            Me.Studies.Add(newStudy)
        Next
    End Sub

    ''' <summary>
    ''' Studies are compared pairwise by position, so the same studies in a different order count as
    ''' not equivalent.
    ''' </summary>
    Friend Function IsEquivalentTo(otherManager As Manager) As Boolean
        If Me.RunParametric <> otherManager.RunParametric Then Return False
        If Me.SelectedStudyIndex <> otherManager.SelectedStudyIndex Then Return False

        ' Checking the counts first guarantees the indexed loop below cannot run past either list.
        If Me.Studies.Count <> otherManager.Studies.Count Then Return False
        For i = 0 To Me.Studies.Count - 1
            If Not Me.Studies(i).IsEquivalentTo(otherManager.Studies(i)) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Produces one text line per difference. This manager is passed as the new side and
    ''' otherManager as the old side, and each tuple is formatted by GetDifferenceStringForInput.
    ''' </summary>
    Friend Function GetMyDifferencesListRelativeTo(otherManager As Manager) As StringBuilder
        Dim sb As New StringBuilder

        For Each tup In GetDifferenceList(otherManager, Me)
            sb.AppendLine(GetDifferenceStringForInput(tup.Item1, tup.Item2, tup.Item3))
        Next

        Return sb
    End Function

    ''' <summary>
    ''' Returns (label, old value, new value) triples. Manager-level settings come first, then study
    ''' differences by position, prefixed with the study number and the old study's name. A position
    ''' present in only one manager produces a single Existence entry instead of a field comparison.
    ''' </summary>
    Friend Shared Function GetDifferenceList(oldItem As Manager, newItem As Manager) As List(Of Tuple(Of String, String, String))
        Dim differences As New List(Of Tuple(Of String, String, String))

        If oldItem.RunParametric <> newItem.RunParametric Then differences.Add(New Tuple(Of String, String, String)("Run Parametric", oldItem.RunParametric.ToString, newItem.RunParametric.ToString))
        If oldItem.SelectedStudyIndex <> newItem.SelectedStudyIndex Then
            ' The selection is reported by study name rather than by index. It falls back to
            ' [NONE] when the index is not below that manager's study count, for example index 0
            ' on an empty list.
            Dim oldName = If(oldItem.Studies.Count > oldItem.SelectedStudyIndex, oldItem.Studies(oldItem.SelectedStudyIndex).Name, "[NONE]")
            Dim newName = If(newItem.Studies.Count > newItem.SelectedStudyIndex, newItem.Studies(newItem.SelectedStudyIndex).Name, "[NONE]")
            differences.Add(New Tuple(Of String, String, String)("Selected Parametric Study", oldName, newName))
        End If

        ' Looping to the larger count makes extra trailing studies on either side show up as
        ' Existence entries.
        Dim maxCount = Math.Max(oldItem.Studies.Count, newItem.Studies.Count)
        For i = 0 To maxCount - 1
            If i < oldItem.Studies.Count AndAlso i < newItem.Studies.Count Then
                For Each tup In Study.GetDifferenceList(oldItem.Studies(i), newItem.Studies(i))
                    differences.Add(New Tuple(Of String, String, String)("Study #" & i.ToString & " '" & oldItem.Studies(i).Name & "': " & tup.Item1, tup.Item2, tup.Item3))
                Next
            ElseIf i < oldItem.Studies.Count Then
                ' The study exists only in the old manager, so it is reported as going from Yes to
                ' No.
                differences.Add(New Tuple(Of String, String, String)("Study #" & i.ToString & " '" & oldItem.Studies(i).Name & "': Existence", "Yes", "No"))
            ElseIf i < newItem.Studies.Count Then
                ' The study exists only in the new manager, so it is labelled with the new study's
                ' name, as there is no old one.
                differences.Add(New Tuple(Of String, String, String)("Study #" & i.ToString & " '" & newItem.Studies(i).Name & "': Existence", "No", "Yes"))
            End If
        Next

        Return differences
    End Function

    ''' <summary>
    ''' Checks definedness first, then whether any study exists. A manager not set to run parametric
    ''' and holding no studies therefore reports OptionalDefault.
    ''' </summary>
    Friend Function Status() As CodeBase.AnalysisSetup.Status
        If Not IsDefined() Then
            Return CodeBase.AnalysisSetup.Status.Undefined
        ElseIf Me.Studies.Count > 0 Then
            Return CodeBase.AnalysisSetup.Status.OptionalUserDefined
        Else
            Return CodeBase.AnalysisSetup.Status.OptionalDefault
        End If
    End Function

    ''' <summary>
    ''' Single-case runs need nothing further, so this returns True whatever the studies hold.
    ''' Parametric runs need a selected study that passes its own IsDefined check, called with
    ''' False.
    ''' </summary>
    Friend Function IsDefined() As Boolean
        If Not RunParametric Then Return True
        If SelectedStudyIndex > Studies.Count Then Return False
        If SelectedStudy Is Nothing OrElse Not SelectedStudy.IsDefined(False) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Throttle timer for progress updates. RunForm restarts it before each solver start, and
    ''' ParametricTransientFormStatusUpdate restarts it after each line it writes.
    ''' </summary>
    Private _refreshStopWatch As Stopwatch = New Stopwatch

    ''' <summary>
    ''' Does nothing unless the selected study is running. For each open progress form it cancels
    ''' the solver when the run time limit is exceeded or the form reports a user cancel.
    ''' </summary>
    Friend Sub ParametricCancel()
        If Me.SelectedStudy Is Nothing Then Exit Sub
        If Me.SelectedStudy.IsRunning Then
            For Each paraForm As ParametricProgress_Form In Application.OpenForms.OfType(Of ParametricProgress_Form)

                Dim triggerCancellation As Boolean = False

                'Run Time Limit 
                If SolverTimeElapsed.Elapsed.TotalSeconds > SelectedStudy.RunTimeLimit * Convert_To_seconds(SelectedStudy.RunTimeLimitUnits) Then
                    ' The limit is compared in seconds. For example, a limit of 2 in units whose
                    ' Convert_To_seconds factor is 60 allows 120 seconds. The flag lets RunForm
                    ' log the cause and count the run as not converged.
                    triggerCancellation = True
                    SelectedStudy.RunTimeLimitExceeded = True
                End If

                'User Cancel
                If paraForm.Cancelled Then triggerCancellation = True

                ' Cancel Run
                If triggerCancellation Then
                    ' Sets the shared cancel flag before asking the solver to stop. RunForm then
                    ' sees RunTimeLimitExceeded or the form's cancel state once AFTAPIStartRun
                    ' returns.
                    SolverCancelFlag = True
                    CancelSolver()
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Overwrites the progress line on each running, non-cancelled progress form at most about
    ''' every 250 ms. Passing force bypasses the throttle, which RunForm uses to show the final
    ''' count after a transient run.
    ''' </summary>
    Friend Sub ParametricTransientFormStatusUpdate(opsDone As Integer, opsTotal As Integer, Optional force As Boolean = False)
        If Me.SelectedStudy Is Nothing Then Exit Sub
        If Me.SelectedStudy.IsRunning Then

            For Each paraForm As ParametricProgress_Form In Application.OpenForms.OfType(Of ParametricProgress_Form)
                If Not paraForm.Cancelled Then
                    If _refreshStopWatch.Elapsed.TotalMilliseconds > 250 OrElse force Then
                        paraForm.OverwriteLogLine("Transient Progress: " & opsDone.ToString & " / " & opsTotal.ToString)
                        ' The timer restarts only after a write, so calls inside the 250 ms window
                        ' are dropped, not queued.
                        _refreshStopWatch.Restart()
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Runs the selected study end to end on the given progress form. Inputs are backed up before
    ''' anything is written. Exit Do on a user cancel leaves only the run loop, so the restore pass
    ''' still runs. An exception is logged and rethrown, skipping the restore, and the Finally block
    ''' clears the running and time-limit flags.
    ''' </summary>
    Friend Sub RunForm(paraForm As ParametricProgress_Form, localAPI As AFTAPI.AFTAPIService)
        Try
            ' Set first so that ParametricCancel and the progress updates act during this run.
            SelectedStudy.IsRunning = True

            'Initialize study for running
            SelectedStudy.SetupToRun()
            ' SetupToRun is called before this, so the form's run count is read from the study
            ' after setup.
            paraForm.SetRunsRequired(SelectedStudy.TotalNumberOfRuns)
            paraForm.SetRunsCompleted(0)
            paraForm.SetRunTimeLimitText(SelectedStudy.RunTimeLimit, SelectedStudy.RunTimeLimitUnits)

            paraForm.Log = Me.SelectedStudy.Model.StudyInfo.RunLog
            paraForm.Text = "Running Parametric Study '" & SelectedStudy.Name & "'"
            paraForm.Show()
            paraForm.BringToFront()

            paraForm.AppendLineToLog(paraForm.Text)

            'create backup of all inputs so we can restore after run
            paraForm.AppendLineToLog("Saving initial inputs")
            ' Records which (group index, child index) pairs were read successfully. The restore
            ' pass writes back only the pairs found here.
            Dim backedUp As New HashSet(Of Tuple(Of Integer, Integer))
            For indIndex = 0 To SelectedStudy.Independents.Count - 1
                Dim Group = SelectedStudy.Independents(indIndex)
                ' The linked-group header is logged only for the first group, and only when that
                ' group has more than one child.
                If SelectedStudy.Independents(indIndex).Children.Count > 1 AndAlso indIndex = 0 Then paraForm.AppendLineToLog($"Initial inputs for independent linked group '{Group.Name}'")
                For i = 0 To SelectedStudy.Independents(indIndex).Children.Count - 1
                    Try
                        Dim param = Group.Children(i)
                        ' Transient event data points are not read, so they never enter backedUp,
                        ' and the restore pass warns again instead of writing them.
                        If param.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
                            paraForm.AppendLineToLog($"CAUTION: Parameter '{param.Name}' sets a transient event data point. This data cannot be restored automatically.", Drawing.Color.OrangeRed)
                            paraForm.AppendLineToLog($"{vbTab}The target table will retain the last value set by the parametric run.", Drawing.Color.OrangeRed)
                        Else
                            Dim propName = AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParameterInfos(param.APIParameter.ParameterId).Name
                            Dim oldValStr, oldValUnits, errorStr As String
                            ' Analysis-category parameters are read without an object tag. Every
                            ' other category needs the tag to find its pipe or junction. Both
                            ' reads pass an empty units string.
                            If AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                                'Analysis Parameter (single value)
                                With AFTAPIParameters.APISimpleAnalysisGet(param.APIParameter.ObjectType, param.APIParameter.ParameterId, "", localAPI)
                                    oldValStr = .Value
                                    oldValUnits = .Units
                                    errorStr = .ErrorString
                                End With
                            Else
                                With AFTAPIParameters.APISimpleGet(param.APIParameter.ObjectType, param.APIParameter.ObjectTag, param.APIParameter.ParameterId, "", localAPI)
                                    oldValStr = .Value
                                    oldValUnits = .Units
                                    errorStr = .ErrorString
                                End With
                            End If
                            ' The API reports no units as the text None. Blanking it keeps the log
                            ' line from showing None after the value.
                            If oldValUnits = "None" Then oldValUnits = ""

                            Dim parsedOK As Boolean, oldVal As Single
                            ' Parsed as Single using the current culture. A failed parse leaves
                            ' oldVal at 0, and that 0 still appears in the red log line.
                            parsedOK = Single.TryParse(oldValStr, oldVal)
                            ' The API signals success with the error text None; any other text is
                            ' taken as the error message.
                            Dim getOK = errorStr = "None"
                            ' A group with more than one child is a linked group, so its
                            ' parameters are logged as children rather than as independents.
                            Dim isChild As Boolean = SelectedStudy.Independents(indIndex).Children.Count > 1

                            'move on to write
                            Dim TagStr As String
                            ' Builds the object suffix for log lines: tag 12 in the pipe category
                            ' gives " for P12", and analysis parameters get none. Any other
                            ' category throws, and the surrounding Catch logs that as a generic
                            ' error for this child only.
                            Select Case AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory
                                Case AFTAPIParameters.APIParamObjCategory.Analysis
                                    TagStr = ""
                                Case AFTAPIParameters.APIParamObjCategory.Pipe
                                    TagStr = " for P" & param.APIParameter.ObjectTag
                                Case AFTAPIParameters.APIParamObjCategory.Junction
                                    TagStr = " for J" & param.APIParameter.ObjectTag
                                Case Else
                                    Throw New NotImplementedException
                            End Select

                            Dim WriteStr As String
                            If isChild Then
                                WriteStr = $"Initial input for child '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} is {oldVal} {oldValUnits}"
                            Else
                                WriteStr = $"Initial input for independent '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} is {oldVal} {oldValUnits}"
                            End If


                            ' OriginalValue is only stored when both the read and the parse
                            ' succeed. Otherwise it keeps whatever it held before, and the restore
                            ' pass skips it.
                            If parsedOK AndAlso getOK Then
                                'there is a value to restore
                                paraForm.AppendLineToLog(WriteStr)
                                param.OriginalValue = oldVal
                                param.OriginalUnits = oldValUnits
                                ' The key uses the same loop indices as the restore pass, which is
                                ' how that pass finds this child again.
                                backedUp.Add(Tuple.Create(indIndex, i))
                            Else
                                paraForm.AppendLineToLog(WriteStr, Drawing.Color.Red)
                                If Not parsedOK Then paraForm.AppendLineToLog($"Error: value '{oldValStr}' could not be parsed", Drawing.Color.Red)
                                If Not getOK Then paraForm.AppendLineToLog("API Error: " & errorStr, Drawing.Color.Red)
                            End If
                        End If
                    Catch ex As Exception
                        paraForm.AppendLineToLog($"Generic Error retrieving initial input for independent #{i}: {ex.Message}", Drawing.Color.Red)
                    End Try
                Next
            Next
            paraForm.AppendLineToLog("") '# spacer

            paraForm.AppendLineToLog("Parametric run started...")

            ' Counts runs from 1 for display. SetRunsCompleted receives this value once the run's
            ' data has been stored.
            Dim runsCompleted As Integer = 1
            ' Post-tested loop: the first pass uses the indices as they stand after setup, and
            ' IncrementIndices at the bottom moves to the next combination. A cancel seen at the
            ' top exits before any input is written.
            Do
                'check for user cancel
                If paraForm.Cancelled Then Exit Do

                'increment independent variables
                paraForm.AppendLineToLog("") '# spacer
                paraForm.RestartCurrentRunStopwatch()
                paraForm.AppendLineToLog($"Evaluating run #{runsCompleted} of {SelectedStudy.TotalNumberOfRuns}")

                'write data values
                For indIndex = 0 To SelectedStudy.Independents.Count - 1
                    Dim Group = SelectedStudy.Independents(indIndex)
                    If SelectedStudy.Independents(indIndex).Children.Count > 1 AndAlso indIndex = 0 Then paraForm.AppendLineToLog($"Set inputs for independent linked group '{Group.Name}'")
                    For i = 0 To SelectedStudy.Independents(indIndex).Children.Count - 1
                        Try
                            Dim param = Group.Children(i)
                            ' Value for this child at the study's current index combination.
                            ' Children of a linked group share the group index and differ only by
                            ' child index.
                            Dim valIndep = SelectedStudy.GetCurrentIndependentValue(indIndex, i)
                            Dim propName = AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParameterInfos(param.APIParameter.ParameterId).Name

                            Dim newValUnits, errorStr As String
                            ' Writes use one of three setters: analysis parameters without a tag,
                            ' transient event data points by table row and column on the first
                            ' event, and other objects by tag. The value is sent as text. The
                            ' analysis and object setters also pass the parameter's configured
                            ' units.
                            If AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                                'Analysis Parameter (single value)
                                With AFTAPIParameters.APISimpleAnalysisSet(param.APIParameter.ObjectType, param.APIParameter.ParameterId, valIndep.ToString(), param.APIParameter.ParameterUnits, localAPI)
                                    newValUnits = .Units
                                    errorStr = .ErrorString
                                End With
                            Else
                                If param.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
                                    With AFTAPIParameters.APISimpleTransientDataPointSet(param.APIParameter.ObjectType, AFTAPI.TransientEventNum.FirstEvent, param.APIParameter.ObjectTag, param.APIParameter.TransientDataSetRow, param.APIParameter.TransientDataSetCol, valIndep.ToString(), localAPI)
                                        newValUnits = .Units
                                        errorStr = .ErrorString
                                    End With
                                Else
                                    With AFTAPIParameters.APISimpleSet(param.APIParameter.ObjectType, param.APIParameter.ObjectTag, param.APIParameter.ParameterId, valIndep.ToString(), param.APIParameter.ParameterUnits, localAPI)
                                        newValUnits = .Units
                                        errorStr = .ErrorString
                                    End With
                                End If
                            End If
                            If newValUnits = "None" Then newValUnits = ""

                            Dim setOK = errorStr = "None"
                            Dim isChild As Boolean = SelectedStudy.Independents(indIndex).Children.Count > 1

                            'move on to write
                            Dim TagStr As String
                            Select Case AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory
                                Case AFTAPIParameters.APIParamObjCategory.Analysis
                                    TagStr = ""
                                Case AFTAPIParameters.APIParamObjCategory.Pipe
                                    TagStr = " for P" & param.APIParameter.ObjectTag
                                Case AFTAPIParameters.APIParamObjCategory.Junction
                                    TagStr = " for J" & param.APIParameter.ObjectTag
                                Case Else
                                    Throw New NotImplementedException
                            End Select

                            Dim WriteStr As String
                            If isChild Then
                                WriteStr = $"Child '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} set to {valIndep} {newValUnits}"
                            Else
                                WriteStr = $"Independent '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} set to {valIndep} {newValUnits}"
                            End If


                            ' A failed write is logged in red but does not stop the run, so the
                            ' solver still runs with whatever inputs were accepted.
                            If setOK Then
                                paraForm.AppendLineToLog(WriteStr)
                            Else
                                paraForm.AppendLineToLog(WriteStr, Drawing.Color.Red)
                                If Not setOK Then paraForm.AppendLineToLog("API Error: " & errorStr, Drawing.Color.Red)
                            End If
                        Catch ex As Exception
                            paraForm.AppendLineToLog($"Generic Error setting for independent #{i}: {ex.Message}", Drawing.Color.Red)
                        End Try
                    Next
                Next

                paraForm.AppendLineToLog("Running model...")

                ' Restarting here gives this run's first transient progress update a fresh 250 ms
                ' window.
                _refreshStopWatch.Restart()
                paraForm.StartOverwrite = True

                'hand off error detection to solver
                Dim newStyleError = localAPI.AFTAPIStartRun(True)
                ' For transient analyses the progress line is forced to show all steps done, for
                ' example 5000 / 5000. Forcing bypasses the throttle so this last update is not
                ' dropped.
                If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then ParametricTransientFormStatusUpdate(ComponentData.TransientControl.TotalTimeSteps, ComponentData.TransientControl.TotalTimeSteps, True)

                'break if user cancelled
                If paraForm.Cancelled Then Exit Do

                ' When the time limit was hit, only that message is logged, even if the API also
                ' reported errors.
                If SelectedStudy.RunTimeLimitExceeded Then
                    paraForm.AppendLineToLog("Solver run time limit exceeded", Drawing.Color.OrangeRed)
                ElseIf newStyleError = AFTAPI.ActionErrorEnum.Errors Then
                    paraForm.AppendLineToLog("Generic API error during run", Drawing.Color.Red)
                End If

                'handle warning flags from solver
                Dim warningList As List(Of String) = localAPI.AFTAPIGetAllMessages()
                ' Messages are logged only when some exist. The list itself is stored below even
                ' when empty.
                If warningList.Count > 0 Then
                    paraForm.AppendLineToLog(vbTab & "Run resulted in messages:")
                    For Each warn As String In warningList
                        paraForm.AppendLineToLog(vbTab & ">>> " & warn)
                    Next
                End If
                ' One entry is added for every loop pass that reaches here, empty or not, so
                ' Warnings lines up by run with ConvergenceFlag and DependentData.
                SelectedStudy.Model.RawData.Warnings.Add(warningList)

                ' A run counts as converged only if it was not cancelled, stayed within the time
                ' limit, had no API errors and produced output. Otherwise every dependent value
                ' for this run becomes NaN.
                Dim convFlag = Not paraForm.Cancelled AndAlso Not SelectedStudy.RunTimeLimitExceeded AndAlso newStyleError <> AFTAPI.ActionErrorEnum.Errors AndAlso ComponentData.OutputData.IsThereOutput
                SelectedStudy.Model.RawData.ConvergenceFlag.Add(convFlag)
                If convFlag Then
                    paraForm.AppendLineToLog("Solver run complete", Drawing.Color.Green)
                Else
                    paraForm.AppendLineToLog("Solver run did not complete - all dependent values set to NaN", Drawing.Color.OrangeRed)
                End If

                paraForm.BringToFront()

                'gather output data
                Dim depList As New List(Of Single)
                ' Exactly one value is added per dependent on every path, so each DependentData
                ' row has as many entries as Dependents.
                For dntIndex = 0 To SelectedStudy.Dependents.Count - 1
                    If convFlag Then
                        Try
                            Dim param = SelectedStudy.Dependents(dntIndex)
                            Dim propName = AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParameterInfos(param.APIParameter.ParameterId).Name

                            Dim valStr, valUnits, errorStr As String
                            ' Dependents are read in the parameter's configured units, unlike the
                            ' backup pass, which passes an empty units string.
                            If AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                                'Analysis Parameter (single value)
                                With AFTAPIParameters.APISimpleAnalysisGet(param.APIParameter.ObjectType, param.APIParameter.ParameterId, param.APIParameter.ParameterUnits, localAPI)
                                    valStr = .Value
                                    valUnits = .Units
                                    errorStr = .ErrorString
                                End With
                            Else
                                ' Transient results are read as the maximum or the minimum, chosen
                                ' by ParameterMinMax, and the property name gets the matching
                                ' suffix for the log.
                                If AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).IsTransientParameter Then
                                    With AFTAPIParameters.APISimpleTransientGet(param.APIParameter.ObjectType, param.APIParameter.ParameterMinMax, param.APIParameter.ObjectTag, param.APIParameter.ParameterId, param.APIParameter.ParameterUnits, localAPI)
                                        valStr = .Value
                                        valUnits = .Units
                                        errorStr = .ErrorString
                                    End With
                                    If param.APIParameter.ParameterMinMax = AFTAPIParameters.APISimpleTransientGetResult.MinMax.Maximum Then
                                        propName &= " Maximum"
                                    Else
                                        propName &= " Minimum"
                                    End If
                                Else
                                    With AFTAPIParameters.APISimpleGet(param.APIParameter.ObjectType, param.APIParameter.ObjectTag, param.APIParameter.ParameterId, param.APIParameter.ParameterUnits, localAPI)
                                        valStr = .Value
                                        valUnits = .Units
                                        errorStr = .ErrorString
                                    End With
                                End If
                            End If
                            If valUnits = "None" Then valUnits = ""

                            Dim parsedOK As Boolean
                            Dim valSingle As Single
                            parsedOK = Single.TryParse(valStr, valSingle)
                            Dim getOK = errorStr = "None"

                            'move on to write
                            Dim TagStr As String
                            Select Case AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory
                                Case AFTAPIParameters.APIParamObjCategory.Analysis
                                    TagStr = ""
                                Case AFTAPIParameters.APIParamObjCategory.Pipe
                                    TagStr = " for P" & param.APIParameter.ObjectTag
                                Case AFTAPIParameters.APIParamObjCategory.Junction
                                    TagStr = " for J" & param.APIParameter.ObjectTag
                                Case Else
                                    Throw New NotImplementedException
                            End Select

                            Dim WriteStr As String
                            ' The log text is built before the cutoff below, so it shows the value
                            ' as read even when NaN is what gets stored.
                            WriteStr = $"Dependent '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} output is {valSingle} {valUnits}"

                            'Apply cutoff for special output values .. set to NaN if below threshold
                            If valSingle < Common_Mod.GetSpecialOutputFlags(0, True) Then valSingle = Single.NaN

                            ' Values below the threshold from GetSpecialOutputFlags are already
                            ' NaN at this point. They are stored as NaN even though the read and
                            ' parse succeeded.
                            If parsedOK AndAlso getOK Then
                                'there is a final value
                                paraForm.AppendLineToLog(WriteStr)
                                depList.Add(valSingle)
                            Else
                                paraForm.AppendLineToLog(WriteStr, Drawing.Color.Red)
                                depList.Add(Single.NaN)
                                If Not parsedOK Then paraForm.AppendLineToLog($"Error: value '{valStr}' could not be parsed", Drawing.Color.Red)
                                If Not getOK Then paraForm.AppendLineToLog("API Error: " & errorStr, Drawing.Color.Red)
                            End If
                        Catch ex As Exception
                            paraForm.AppendLineToLog($"Generic Error reading dependent #{dntIndex}: {ex.Message}", Drawing.Color.Red)
                            ' Adding NaN on any exception keeps the row length equal to the number
                            ' of dependents.
                            depList.Add(Single.NaN)
                        End Try
                    Else
                        ' there is NO final value, set all to NaN
                        depList.Add(Single.NaN)
                    End If
                Next
                ' One row per run, in run order, matching the ConvergenceFlag and Warnings entries
                ' added earlier in this pass.
                SelectedStudy.Model.RawData.DependentData.Add(depList)
                paraForm.SetRunsCompleted(runsCompleted)
                ' Cleared after each run so that a limit hit on one run does not mark the next run
                ' as exceeded.
                SelectedStudy.RunTimeLimitExceeded = False
                runsCompleted += 1

                'increment AFTER data read in from API
                'do it at end of loop so first run is always 0 index
                'returns False when done
            Loop While SelectedStudy.IncrementIndices()

            'revert all inputs to original values to restore run point
            paraForm.AppendLineToLog("") '# spacer
            paraForm.AppendLineToLog("Restoring original inputs")
            ' Uses the same indices as the backup loop. A child is written back only if its
            ' (group, child) pair is in backedUp, using the stored OriginalValue and
            ' OriginalUnits.
            For indIndex = 0 To SelectedStudy.Independents.Count - 1
                Dim Group = SelectedStudy.Independents(indIndex)
                If SelectedStudy.Independents(indIndex).Children.Count > 1 AndAlso indIndex = 0 Then paraForm.AppendLineToLog($"Restore inputs for independent linked group '{Group.Name}'")
                For i = 0 To SelectedStudy.Independents(indIndex).Children.Count - 1
                    Try
                        Dim param = Group.Children(i)
                        Dim propName = AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParameterInfos(param.APIParameter.ParameterId).Name
                        ' Data points were never backed up, so the last value written by the run
                        ' stays in the table.
                        If param.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
                            paraForm.AppendLineToLog($"CAUTION: Parameter '{param.Name}' set a transient event data point. This data cannot be restored automatically.", Drawing.Color.OrangeRed)
                            paraForm.AppendLineToLog($"{vbTab}The last value from the distribution still exists on the target table.", Drawing.Color.OrangeRed)
                        ElseIf Not backedUp.Contains(Tuple.Create(indIndex, i)) Then
                            paraForm.AppendLineToLog($"Initial input for '{param.Name}' was not read, so it cannot be restored.", Drawing.Color.Red)
                        Else

                            Dim newValUnits, errorStr As String
                            ' The original value is written back as text in the units reported
                            ' when it was read.
                            If AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                                'Analysis Parameter (single value)
                                With AFTAPIParameters.APISimpleAnalysisSet(param.APIParameter.ObjectType, param.APIParameter.ParameterId, param.OriginalValue.ToString(), param.OriginalUnits, localAPI)
                                    newValUnits = .Units
                                    errorStr = .ErrorString
                                End With
                            Else
                                With AFTAPIParameters.APISimpleSet(param.APIParameter.ObjectType, param.APIParameter.ObjectTag, param.APIParameter.ParameterId, param.OriginalValue.ToString(), param.OriginalUnits, localAPI)
                                    newValUnits = .Units
                                    errorStr = .ErrorString
                                End With
                            End If
                            If newValUnits = "None" Then newValUnits = ""

                            Dim setOK = errorStr = "None"
                            Dim isChild As Boolean = SelectedStudy.Independents(indIndex).Children.Count > 1

                            'move on to write
                            Dim TagStr As String
                            Select Case AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).ParamObjCategory
                                Case AFTAPIParameters.APIParamObjCategory.Analysis
                                    TagStr = ""
                                Case AFTAPIParameters.APIParamObjCategory.Pipe
                                    TagStr = " for P" & param.APIParameter.ObjectTag
                                Case AFTAPIParameters.APIParamObjCategory.Junction
                                    TagStr = " for J" & param.APIParameter.ObjectTag
                                Case Else
                                    Throw New NotImplementedException
                            End Select

                            Dim WriteStr As String
                            If isChild Then
                                WriteStr = $"Child '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} restored to {param.OriginalValue} {param.OriginalUnits}"
                            Else
                                WriteStr = $"Independent '{param.Name}:' {AFTAPIParameters.APIParamObjInfos(param.APIParameter.ObjectType).Name} parameter {propName}{TagStr} restored to {param.OriginalValue} {param.OriginalUnits}"
                            End If

                            If setOK Then
                                paraForm.AppendLineToLog(WriteStr)
                            Else
                                paraForm.AppendLineToLog(WriteStr, Drawing.Color.Red)
                                If Not setOK Then paraForm.AppendLineToLog("API Error: " & errorStr, Drawing.Color.Red)
                            End If
                        End If
                    Catch ex As Exception
                        paraForm.AppendLineToLog($"Generic Error restoring independent #{i}: {ex.Message}", Drawing.Color.Red)
                    End Try
                Next
            Next

            ' Computed after the restore pass, so the time spent restoring is included in the
            ' duration.
            Me.SelectedStudy.Model.StudyInfo.StudyRunDuration = DateAndTime.Now - Me.SelectedStudy.Model.StudyInfo.StudyRunStartedTime

            paraForm.AppendLineToLog("") '# spacer
            ' A cancelled study keeps its raw rows in memory but skips processing and is not
            ' written to a file.
            If paraForm.Cancelled Then
                paraForm.AppendLineToLog("Run cancelled", Drawing.Color.Red)
            Else
                paraForm.AppendLineToLog("All runs completed, processing data...", Drawing.Color.Green)
                SelectedStudy.Model.ProcessData()
                paraForm.AppendLineToLog("Data processing complete, writing to file...", Drawing.Color.Green)

                ' The path depends on the study name and the selected index, so each study writes
                ' its own results file.
                Dim path = GetParametricPathForSelectedStudy()
                'Write the Model file
                ParametricDataDotNetStandard.Generic.FileIO.WriteObjectAsJsonToFilePath(SelectedStudy.Model, path, True)
                paraForm.SetFilePath(path)

                paraForm.AppendLineToLog($"Data file written to '{path}'", Drawing.Color.Green)

                paraForm.Complete()
            End If

        Catch ex As Exception
            ' Throw with no argument rethrows after logging and keeps the original stack trace. On
            ' this path the restore pass does not run.
            CommonFiles.WriteLog(ex)
            Throw
        Finally
            ' Runs whether the run finished, was cancelled or threw, so IsRunning is cleared and
            ' ParametricCancel stops acting afterwards.
            Graphics.ClearOutputWindows(False, True, False, False, False)
            SelectedStudy.RunTimeLimitExceeded = False
            SelectedStudy.IsRunning = False
        End Try


    End Sub

    Friend Function GetParametricPathForSelectedStudy() As String
        ' The name is the study name, an underscore, the first character of the assembly name,
        ' then the selected index. For example, study Flow at index 2 with an assembly name
        ' starting with X gives Flow_X2.parametric.
        Dim filename = SelectedStudy.Name & "_" & My.Application.Info.AssemblyName.First & Me.SelectedStudyIndex.ToString & ".parametric"
        Return BuildFilePath(filename, 7, 0)
    End Function

    ''' <summary>
    ''' Appends a blank line and a section header, then the whole manager serialized to JSON on a
    ''' line keyed Data. BuildManagerFromFile later looks up that key.
    ''' </summary>
    Friend Sub SaveParametricDataToStream(ByRef streamWriter As StreamWriter)
        streamWriter.WriteLine()
        streamWriter.WriteLine("[PARAMETRIC MANAGER DATA]")
        ' Everything after Data= is the JSON text that BuildManagerFromFile deserializes from the
        ' line returned for the Data key.
        streamWriter.WriteLine("Data=" & ParametricDataDotNetStandard.Generic.FileIO.WriteObjectAsJsonToString(Me, False))
    End Sub

    ''' <summary>
    ''' Looks up the Data entry written by SaveParametricDataToStream and deserializes it into a
    ''' Manager. When no line is found, iLine stays 0 and a new default manager is returned, so
    ''' input without this section still yields a usable object.
    ''' </summary>
    Friend Shared Function BuildManagerFromFile(ByRef ErrLocation As String) As Manager
        Dim line As String = ""
        Dim iLine = 0
        Dim manager As New Manager()

        ' Cleared at the start so the caller, which reads it back through ByRef, sees only what
        ' GetInputLine reports in this call.
        ErrLocation = ""

        GetInputLine("Data", iLine, line, ErrLocation)
        If iLine > 0 Then
            ' Replaces the default instance entirely, so Studies, the selection and the run flag
            ' all come from the JSON text.
            manager = ParametricDataDotNetStandard.Generic.FileIO.ReadObjectFromJsonString(Of Manager)(line)
        End If
        Return manager
    End Function

End Class
End Namespace
