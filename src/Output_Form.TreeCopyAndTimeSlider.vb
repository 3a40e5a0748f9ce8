' Copies text out of the warning, design-alert and event tree lists to the clipboard, and runs the
' transient time-step sliders that choose which results step the form shows. A slider position
' becomes a step when multiplied by the data frequency. That step becomes a time as step times
' step-seconds plus start seconds, and the result is written to the shared CurrentStep and
' CurrentTime. The flag SliderMouseMove stops ValueChange from loading results while the mouse is
' held down, and MouseUp clears it and replays ValueChange once. SetupSlider raises
' SliderSetupActive while it assigns a value, so that assignment does not view results. With
' Option Strict Off, sender members such as Tag are late bound.
Option Strict Off
Option Explicit On

Imports Utilities = RENVEVIA.General.Utilities

Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

#Region "Treelist Code"
    ''' <summary>
    ''' The sender's Tag picks the mode: -1 copies every root node, 0 copies the first column of the
    ''' first selected node, and any other value is treated as a warning level whose root node is
    ''' copied.
    ''' </summary>
    Private Sub CopyWarningsTree(ByVal s As Object, ByVal e As EventArgs)
        ' get text from tree
        Dim textToCopy As String = ""
        Try
            Select Case s.tag
                Case -1
                    'Copy entire tree
                    Dim bFirst As Boolean = True
                    ' Root texts from GetNodeText are joined with CrLf, and bFirst keeps a
                    ' separator from appearing before the first one. For example, roots A, B and C
                    ' give "A" CrLf "B" CrLf "C".
                    For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In TREE_Warnings.Nodes
                        If bFirst Then
                            bFirst = False
                        Else
                            textToCopy += ControlChars.CrLf
                        End If
                        textToCopy += GetNodeText(node, 0)
                    Next
                ' Only the display text of column 0 of the first selected node is taken, not its
                ' children; with nothing selected the text stays empty.
                Case 0
                    'Copy first selected node
                    If TREE_Warnings.Selection.Count <> 0 Then textToCopy = TREE_Warnings.Selection.Item(0).GetDisplayText(0)
                Case Else
                    'Copy all warnings of a specific level
                    For Each RootNode As DevExpress.XtraTreeList.Nodes.TreeListNode In TREE_Warnings.Nodes
                        ' Tag is checked again for every root node; only the first root whose
                        ' caption matches the level is copied, and then the loop stops.
                        Select Case s.tag
                            Case warninglevelEnum.warninglevelWarning
                                ' The warning level needs an exact match against the five-argument
                                ' translation lookup of the upper-cased level text.
                                Dim test As String = RootNode.GetDisplayText(0)
                                'Make sure to use the correct translation path
                                If test = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, GetWarningLevelText(s.tag).ToUpper, "", "", "") Then
                                    textToCopy += GetNodeText(RootNode, 0)
                                    Exit For
                                End If
                            ' The other levels only need the caption to contain the translated
                            ' level text, so extra text around it in the caption still matches.
                            Case Else
                                ' We 'are stuck with a funky include string context
                                Dim test As String = RootNode.GetDisplayText(0)
                                ' We 'are stuck with a funky include string context
                                If test.Contains(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, GetWarningLevelText(s.tag).ToUpper)) Then
                                    textToCopy += GetNodeText(RootNode, 0)
                                    Exit For
                                End If
                        End Select
                    Next
            End Select
        Catch ex As Exception
            ' Any exception leaves without touching the clipboard.
            Return
        End Try

        ' Clipboard.SetText rejects empty text, so an empty result leaves the clipboard as it was.
        If Not String.IsNullOrEmpty(textToCopy) Then My.Computer.Clipboard.SetText(textToCopy)
    End Sub

    ''' <summary>
    ''' Has two modes only: Tag 0 copies the first selected node's column-0 text, and any other Tag
    ''' copies all root nodes joined with CrLf.
    ''' </summary>
    Private Sub CopyDATree(ByVal s As Object, ByVal e As EventArgs)
        ' get text from tree
        Dim textToCopy As String = ""
        Try
            If s.tag = 0 Then
                If TREE_DesignAlerts.Selection.Count <> 0 Then textToCopy = TREE_DesignAlerts.Selection.Item(0).GetDisplayText(0)
            Else
                Dim bFirst As Boolean = True
                For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In TREE_DesignAlerts.Nodes
                    If bFirst Then
                        bFirst = False
                    Else
                        textToCopy += ControlChars.CrLf
                    End If
                    textToCopy += GetNodeText(node, 0)
                Next
            End If
        Catch ex As Exception
            Return
        End Try

        If Not String.IsNullOrEmpty(textToCopy) Then My.Computer.Clipboard.SetText(textToCopy)
    End Sub


    ''' <summary>
    ''' The tree comes from the Tag of the sender's parent, so one handler serves any tree list
    ''' whose context menu carries that tree in its Tag. Tags other than -1 and 0 copy nothing.
    ''' </summary>
    Private Sub CopyEventsTree(ByVal s As Object, ByVal e As EventArgs)
        ' get text from tree
        Dim textToCopy As String = ""
        Try
            ' If the parent's Tag is not a TreeList, the exception goes to the Catch and nothing
            ' is copied.
            Dim tree As DevExpress.XtraTreeList.TreeList = s.parent.tag  ' this gets the treelist associated with the context menu
            Select Case s.tag
                Case -1 ' Copy all items (ignore selection)
                    Dim bFirst As Boolean = True
                    For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes
                        If bFirst Then
                            bFirst = False
                        Else
                            textToCopy += ControlChars.CrLf
                        End If
                        textToCopy += GetNodeText(node, 0)
                    Next
                Case 0 ' Copy selected row items 
                    If tree.Selection.Count <> 0 Then textToCopy = tree.Selection.Item(0).GetDisplayText(0)
            End Select
        Catch ex As Exception
            Return
        End Try

        If Not String.IsNullOrEmpty(textToCopy) Then My.Computer.Clipboard.SetText(textToCopy)
    End Sub


#End Region
    ''' <summary>
    ''' Stretches the slider to fill the picture box to the right of its Left edge; a width of zero
    ''' or less is skipped, so a narrow box keeps the last width.
    ''' </summary>
    Private Sub PIC_TimeStep_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles PIC_TimeStep.Resize
        Dim WHorz As Single
        With SLD_TimeStep
            WHorz = PIC_TimeStep.Width - .Left
            If WHorz > 0 Then .Width = WHorz
        End With
    End Sub
    ''' <summary>
    ''' Setting the flag makes ValueChanged events fired during a drag return at once instead of
    ''' reloading results for every position passed.
    ''' </summary>
    Private Sub SLD_TimeStep_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SLD_TimeStep.MouseDown
        CType(sender, System.Windows.Forms.Control).Focus()
        'Disable the way value changes call the ChangeResultsTimeStep procedure.
        SliderMouseMove = True
    End Sub
    ''' <summary>
    ''' Clearing the flag and calling ValueChange directly loads the final position exactly once,
    ''' even if no ValueChanged event follows the release.
    ''' </summary>
    Private Sub SLD_TimeStep_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SLD_TimeStep.MouseUp
        SliderMouseMove = False
        SLD_TimeStep_ValueChange(SLD_TimeStep, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Leaving the slider clears the flag without reloading, so the next value change loads results
    ''' right away.
    ''' </summary>
    Private Sub SLD_TimeStep_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SLD_TimeStep.MouseLeave
        SliderMouseMove = False
    End Sub
    ''' <summary>
    ''' Step is slider value times frequency, and time is step times step-seconds plus start
    ''' seconds. For example, value 5 with frequency 10, 0.001 s steps and start 0 gives step 50 and
    ''' time 0.05 s.
    ''' </summary>
    Private Sub SLD_TimeStep_ValueChange(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SLD_TimeStep.ValueChanged
        Dim oldCursor As Cursor
        If SliderMouseMove Then Exit Sub
        oldCursor = Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        With SLD_TimeStep
            CurrentStep = .Value * TransOutFile.GetFrequencyForData
            CurrentTime = CurrentStep * TransOutFile.GetTimeStepSecondsForData() + TransOutFile.GetStartTimeSecondsForData()
        End With
        ' While results are loading, the request is queued as a tuple instead of being viewed now;
        ' while SliderSetupActive is set, nothing is viewed.
        If LoadingResults Then
            Me.ViewResultsQueue.Enqueue(Tuple.Create(False, False, False, CurrentStep))
        Else
            If Not SliderSetupActive Then
                ViewResults(False, False, False, CurrentStep)
            End If
        End If
        ' The label and the zoom track are refreshed after every accepted change, and the cursor
        ' is restored before the grid is recalculated.
        SLD_TimeStep_Scroll(SLD_TimeStep, New System.EventArgs())
        Me.tb_ZoomGlobalTrack_ValueChanged(Nothing, Nothing)
        System.Windows.Forms.Cursor.Current = oldCursor

        Call RefreshCurrentGridSelection(Me)
    End Sub

    ''' <summary>
    ''' Searches the control tree depth first for a RENVEVIAGrid whose Tag equals
    ''' FORMMDIControls.GRD_Selection(0, 1) and recalculates it. Exit Sub ends only the current
    ''' level of recursion, so the loops in the calling levels go on to later siblings.
    ''' </summary>
    Private Sub RefreshCurrentGridSelection(ByVal parent As System.Windows.Forms.Control)
        For Each ctl As System.Windows.Forms.Control In parent.Controls
            If TypeOf ctl Is RENVEVIAGrid Then
                Dim grdC As RENVEVIAGrid
                grdC = ctl
                If grdC.Tag = FORMMDIControls.GRD_Selection(0, 1) Then
                    grdC.CalculateFromSelection()
                    Exit Sub
                End If
            End If
            If ctl.Controls.Count > 0 Then RefreshCurrentGridSelection(ctl)
        Next
    End Sub

    ''' <summary>
    ''' Runs during drags too, since only ValueChange checks SliderMouseMove, so the label follows
    ''' the thumb even while result loading is held back. The label reads as the translated "Time",
    ''' a colon, and the time text with units.
    ''' </summary>
    Friend Sub SLD_TimeStep_Scroll(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SLD_TimeStep.Scroll
        Dim FileCount As Integer
        With SLD_TimeStep
            FileCount = .Value * TransOutFile.GetFrequencyForData
        End With
        Dim CurrentTimeText_Renamed As String = ""  'Translate
        Dim TimeText As String = Me.CurrentTimeText(FileCount, True)
        CurrentTimeText_Renamed = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time") & ": " & TimeText
        LBL_TimeStep.Text = CurrentTimeText_Renamed
    End Sub
    ''' <summary>
    ''' A TimeStep of -1 means CurrentStep; because the parameter is ByRef, a caller's variable
    ''' holding -1 is overwritten with CurrentStep.
    ''' </summary>
    Friend Sub SetupSlider(Optional ByRef TimeStep As Integer = -1)
        Dim X As Integer
        Dim MaxTickDesired As Integer
        Dim MaxUiTime As Integer

        SliderSetupActive = True

        Dim StepPropogation As Integer

        If TimeStep = -1 Then TimeStep = CurrentStep

        MaxTickDesired = 50
        StepPropogation = 0
        With SLD_TimeStep
            ' Finds the smallest whole tick spacing that gives at most 50 ticks. For example, 1000
            ' total steps at frequency 2 gives 500 positions, and the loop stops at spacing 10
            ' since 500 / 10 = 50. The loop always runs once, so the spacing is at least 1.
            Do
                StepPropogation = StepPropogation + 1
            Loop Until (ComponentData.TransientControl.TotalTimeSteps / ComponentData.TransientControl.Frequency) / StepPropogation <= MaxTickDesired
            .TickFrequency = StepPropogation
            .Minimum = 0
            ' The maximum is the number of output positions as NearLong returns it, held to at
            ' least 1 so the slider never has an empty range.
            X = CommonNumbers.NearLong(ComponentData.TransientControl.TotalTimeSteps / ComponentData.TransientControl.Frequency)
            If X > 0 Then .Maximum = X Else .Maximum = 1
            ' Integer division maps a step back to a slider position: step 25 at frequency 10
            ' gives position 2. This uses ComponentData.TransientControl.Frequency, while the
            ' handlers multiply by TransOutFile.GetFrequencyForData.
            .Value = TimeStep \ ComponentData.TransientControl.Frequency
        End With


        MaxUiTime = 1050
        ' Lays out from left to right: the label, then four step buttons placed edge to edge with
        ' a 4-pixel gap before them, then a 4-pixel gap and the slider filling the rest of the
        ' picture box.
        LBL_TimeStep.Top = BTN_TimeStep_ToBeginning.Top 'Common_Right place
        BTN_TimeStep_ToBeginning.Left = LBL_TimeStep.Left + LBL_TimeStep.Width + 4
        BTN_TimeStep_BackOne.Left = BTN_TimeStep_ToBeginning.Left + BTN_TimeStep_ToBeginning.Width 'Common_Right place
        BTN_TimeStep_ForwardOne.Left = BTN_TimeStep_BackOne.Left + BTN_TimeStep_BackOne.Width
        BTN_TimeStep_ToEnd.Left = BTN_TimeStep_ForwardOne.Left + BTN_TimeStep_ForwardOne.Width
        SLD_TimeStep.Left = BTN_TimeStep_ToEnd.Left + BTN_TimeStep_ToEnd.Width + 4
        SLD_TimeStep.Width = PIC_TimeStep.Width - SLD_TimeStep.Left

        ' Updates the label directly, since the value set above could not go through ValueChange.
        Me.SLD_TimeStep_Scroll(Me.SLD_TimeStep, New System.EventArgs())

        ' Cleared only after layout, so later value changes view results again.
        SliderSetupActive = False
    End Sub
    ''' <summary>
    ''' Does the same conversion as the time-step slider but reads SLD_TransientGrid, and it also
    ''' overwrites the shared CurrentStep and CurrentTime.
    ''' </summary>
    Private Function TimeFromSlider() As Single
        With SLD_TransientGrid 'assumes I am going from (0 to Frequency*NTimeSteps) in tics
            CurrentStep = .Value * TransOutFile.GetFrequencyForData
            CurrentTime = CurrentStep * TransOutFile.GetTimeStepSecondsForData() + TransOutFile.GetStartTimeSecondsForData()
        End With
        TimeFromSlider = CurrentTime
    End Function
    Private Sub SLD_TransientGrid_ValueChange(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SLD_TransientGrid.ValueChanged
    End Sub
    ''' <summary>
    ''' Builds the header text for grid cell (0, 0): a step line only when WrapHeaders is set, then
    ''' the time in scientific format, then the pipe and station captions. For example, time 0.05 s
    ''' shows as 5.00000E-02.
    ''' </summary>
    Friend Sub SLD_TransientGrid_Scroll(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SLD_TransientGrid.Scroll
        Dim Time As Single, FileCount As Integer
        Dim GridText As String = ""  'Translate
        With SLD_TransientGrid
            FileCount = .Value * TransOutFile.GetFrequencyForData
            Time = (FileCount * TransOutFile.GetTimeStepSecondsForData()) + TransOutFile.GetStartTimeSecondsForData()
        End With
        If ComponentData.OutputData.WrapHeaders Then
            GridText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Step") & ": " & ToSTR(FileCount) & ControlChars.CrLf
        End If
        GridText = GridText & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time") & ": " & Format(Time, "0.00000E+00") & ControlChars.CrLf & "" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") & " -- " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Station")
        GRD_TransientPipeOutput.set_TextMatrix(0, 0, GridText)
    End Sub
    ''' <summary>
    ''' Clears the same shared flag used by the time-step slider.
    ''' </summary>
    Private Sub SLD_TransientGrid_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SLD_TransientGrid.MouseUp
        SliderMouseMove = False
        Call SLD_TransientGrid_ValueChange(SLD_TransientGrid, New System.EventArgs())
    End Sub
    Private Sub SLD_TransientGrid_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SLD_TransientGrid.MouseLeave
        SliderMouseMove = False
    End Sub
    ''' <summary>
    ''' Acts only when State differs from the label's visibility, so calling it twice with the same
    ''' State changes nothing. Multi-scenario display (MultiScenDisplay = 1) adds scenario guidance
    ''' and places the label a quarter of the way down the form. Hiding moves the label to Top -33.
    ''' </summary>
    Friend Sub ShowLabelDirections(ByRef State As Boolean)
        Dim ReturnString As String
        ' Trace lines are written only when GeneralDebugFlag equals gendebugStatup.
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In ShowLabelDirections: state = " & ToSTR(State), 0)

        With LBL_Directions
            If State And (Not .Visible) Then 'show it - if it is invisible then..
                If ComponentData.OutputData.MultiScenDisplay = 1 Then
                    ReturnString = "To see output first complete the Checklist then choose Run Model from the Analysis Menu or toolbar."
                    ReturnString = ReturnString & ControlChars.CrLf & ControlChars.CrLf & "When multiple scenarios are displayed the current scenario must be run and have valid output."
                    ReturnString = ReturnString & ControlChars.CrLf & "Please run the current scenario or switch to one of the scenarios for which output is available."
                    If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In ShowLabelDirections: setting multi-scenario caption", 0)
                    .Text = ReturnString
                    .Top = Me.Height / 4
                    .Width = Me.Width * 0.8
                Else
                    If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In ShowLabelDirections: setting single-scenario caption", 0)
                    .Text = "To see output first complete the Checklist then choose Run Model from the Analysis Menu or toolbar."
                    .Top = 8
                    .Width = Me.Width * 0.8
                End If

                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In ShowLabelDirections: setting visible", 0)
                .Visible = True
            ElseIf (Not State) And .Visible Then 'remove it - if it is visible
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In ShowLabelDirections: setting visible false", 0)
                .Visible = False
                .Top = -33
            End If
        End With
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Leaving ShowLabelDirections", 0)
    End Sub
    ''' <summary>
    ''' SG report data always gives True. Otherwise the result is True when localTime lies inside
    ''' any point's closed range from XValueSolverUnits(I) to YValueSolverUnits(I, 1), scanning
    ''' points 1 to NumDataPoints. For example, ranges [0, 2] and [5, 6] accept 1.5 and reject 3;
    ''' with no points the result is False.
    ''' </summary>
    Friend Function ShowCurrentTimeInDetailedOutput(ByRef localTime As Single) As Boolean
        If Me.TransientFileDataType = vartypeSGReports Then
            Return True
        Else
            ShowCurrentTimeInDetailedOutput = False
            With Me.TransientFileData
                For I As Integer = 1 To .NumDataPoints
                    If localTime >= .XValueSolverUnits(I) And localTime <= .YValueSolverUnits(I, 1) Then
                        ShowCurrentTimeInDetailedOutput = True
                        Exit Function
                    End If
                Next
            End With
        End If
    End Function
    ''' <summary>
    ''' Turns a step into seconds first; TimeFormatIndex 1 to 3 go through TimeDisplay with
    ''' different flag pairs and the stop time. Any other index converts the seconds to the output
    ''' unit, formats them, strips decimal zeroes and adds the unit name only when ShowTimeUnits is
    ''' set.
    ''' </summary>
    Friend Function CurrentTimeText(ByRef localTimeStep As Integer, Optional ByRef ShowTimeUnits As Boolean = False) As String
        Dim localTime As Single = (localTimeStep * TransOutFile.GetTimeStepSecondsForData() + TransOutFile.GetStartTimeSecondsForData())
        Select Case ComponentData.OutputData.TimeFormatIndex
            Case 1
                CurrentTimeText = Common_Mod.TimeDisplay(localTime, False, False, , TransOutFile.GetStopTimeSecondsForData())
            Case 2
                CurrentTimeText = Common_Mod.TimeDisplay(localTime, True, False, , TransOutFile.GetStopTimeSecondsForData())
            Case 3
                CurrentTimeText = Common_Mod.TimeDisplay(localTime, True, True, , TransOutFile.GetStopTimeSecondsForData())
            Case Else
                localTime = localTime * Convert_From_seconds(ComponentData.OutputData.TimeFormat)
                CurrentTimeText = Format(localTime, ComponentData.TransientControl.TimeFormat)
                CurrentTimeText = RemoveDecimalZeroes(CurrentTimeText)
                If ShowTimeUnits Then CurrentTimeText = CurrentTimeText & " " & GetCustomDisplayUnit(Enums.UnitsTypeEnum.TimeUnits, ComponentData.OutputData.TimeFormat)
        End Select
    End Function
    ''' <summary>
    ''' Collects the numbers of pipes marked ShowInOutput into 1-based arrays, with each pipe's
    ''' index kept in the matching slot. After the sort call it adds each number to the combo with
    ''' that index as the item data. With no such pipe the combo is emptied and hidden.
    ''' </summary>
    Friend Sub FillPipeNumbers(ByRef LocalCombo As RENVEVIAComboBox)
        Dim I As Integer
        Dim MaxPipes As Integer, SortedPipeArray() As Integer, SortingArray() As Integer
        MaxPipes = 0
        If MaxPipeIndex > 0 Then
            ReDim SortedPipeArray(MaxPipeIndex)
            ReDim SortingArray(MaxPipeIndex)
            For I = 1 To MaxPipeIndex
                If PipeObj(I).ShowInOutput Then
                    MaxPipes = MaxPipes + 1
                    SortedPipeArray(MaxPipes) = PipeObj(I).Number
                    SortingArray(MaxPipes) = I
                End If
            Next
        End If
        Sort_Integer_Array_With_IntegerData(SortedPipeArray, SortingArray, MaxPipes)
        With LocalCombo
            .BindStart()
            If MaxPipes > 0 Then
                For I = 1 To MaxPipes
                    .RENVEVIAListAdd(ToSTR(SortedPipeArray(I)), SortingArray(I))
                Next I
                .BindEnd()
                ' Selects the first listed pipe.
                .SelectedIndex = 0
            Else
                .BindEnd()
                .Visible = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' Uses the cell where the mouse went down: the header row or column, or clicking the first
    ''' selected column itself, returns False. FirstSelCol becomes the X column and the clicked
    ''' column the Y column. ObjectText is set from the object type and left unchanged for other
    ''' types.
    ''' </summary>
    Private Function SetupQuickGraph(ByRef Grid1 As RENVEVIAGrid, ByRef ObjType As ComponentData.ObjTypesEnum, ByRef ObjIndex As Integer) As Boolean
        SetupQuickGraph = False 'default to false - this is to see if any selected pipes are summary pipes
        Dim RowX As Integer = Grid1.MouseDownRow
        Dim ColX As Integer = Grid1.MouseDownCol

        If RowX <= 0 Or ColX <= 0 Then
            'Do nothing'
            Exit Function
        End If

        QuickColumnX = FirstSelCol
        QuickColumnY = ColX
        If QuickColumnY = QuickColumnX Then Exit Function

        Select Case ObjType
            Case ComponentData.ObjTypesEnum.objtypePipe
                ObjectText = "Pipe " & PipeObj(ObjIndex).NumberAndName(False, 1, True)
            Case ComponentData.ObjTypesEnum.objtypePipeTransient
                ObjectText = "Pipe " & PipeObj(ObjIndex).NumberAndName(False, 1, True)
            Case ComponentData.ObjTypesEnum.objtypeJct
                ObjectText = "Junction " & JctObj(ObjIndex).NumberAndName(False, 1, False)
            Case ComponentData.ObjTypesEnum.objtypeJctTransient
                ObjectText = "Junction " & JctObj(ObjIndex).NumberAndName(False, 1, False)
            Case ComponentData.ObjTypesEnum.objtypePumpTransient, ComponentData.ObjTypesEnum.objtypePumpSummary
                ObjectText = JunctionTypeText(JctObj(ObjIndex).JctType) & " Junction " & JctObj(ObjIndex).NumberAndName(False, 1, True)
            Case ComponentData.ObjTypesEnum.objtypeValveTransient, ComponentData.ObjTypesEnum.objtypeValveSummary
                ObjectText = JunctionTypeText(JctObj(ObjIndex).JctType) & " Junction " & JctObj(ObjIndex).NumberAndName(False, 1, True)
            Case ComponentData.ObjTypesEnum.objtypeHexTransient, ComponentData.ObjTypesEnum.objtypeHexSummary
                ObjectText = JunctionTypeText(JctObj(ObjIndex).JctType) & " Junction " & JctObj(ObjIndex).NumberAndName(False, 1, True)
            Case ComponentData.ObjTypesEnum.objtypeTankTransient, ComponentData.ObjTypesEnum.objtypeTankSummary
                ObjectText = JunctionTypeText(JctObj(ObjIndex).JctType) & " Junction " & JctObj(ObjIndex).NumberAndName(False, 1, True)
            Case Else
        End Select

        Dim RowTest As Integer = RowX
        With Grid1
            ' Walks up and then down from the clicked row while RowData matches, to find the block
            ' of rows for one object. For example, rows 3 to 7 sharing RowData with a click on row
            ' 5 give QuickRowStart 3 and QuickRowEnd 7.
            While .RowData(RowTest) = .RowData(RowX) 'scan guts of pipe
                RowTest = RowTest - 1
                If RowTest < 0 Then Exit While
            End While
            QuickRowStart = RowTest + 1
            RowTest = RowX
            While .RowData(RowTest) = .RowData(RowX) 'scan guts of pipe
                RowTest = RowTest + 1
                ' With 8 rows, a block running to row 7 steps RowTest to 8, where 8 + 1 > 8 ends
                ' the walk, so QuickRowEnd stays at 7.
                If RowTest + 1 > .Rows Then Exit While
            End While
            QuickRowEnd = RowTest - 1
        End With
        ' A one-row block returns False.
        If QuickRowStart = QuickRowEnd Then
            SetupQuickGraph = False 'summary pipe must be selected for quick plot... they can only plot pressures, levels, flow heads, discharge
        Else
            Grid1.Col = ColX
            SetupQuickGraph = True
        End If
    End Function
End Class
