Option Compare Text

Imports System.Text
Imports C1.Win.C1FlexGrid.Classic

Partial Module Output_Mod

#Region "System Parameters and Warnings"

    Friend Sub GeneralSystemInfo(ByRef List1 As ListBox)

        'Lists the system properties
        Dim LocalString As String
        Dim Tabs(0) As Integer

        ' On Error Resume Next is armed only in EXE_Mode. There, a failing line is skipped and
        ' listing continues; otherwise the error goes to the caller.
        If EXE_Mode Then On Error Resume Next

        'Output based on type of solver
        Select Case SystemData.DatabaseSource

            ' Accuracy lines appear only for Core and RefProp sources, so any other source starts
            ' the list with the gamma line. If an accuracy is neither Standard nor High, its line
            ' ends at " = ".
            Case DatabasesEnum.Core, DatabasesEnum.RefProp

                With SystemData

                    'State property accuracy
                    LocalString = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "State Property Accuracy") & " = "

                    Select Case .InterpolationAccuracy
                        Case AccuracyEnum.Standard
                            LocalString = LocalString & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Standard")
                        Case AccuracyEnum.High
                            LocalString = LocalString & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "High")
                    End Select
                    List1.Items.Add(LocalString)

                    'Sonic accuracy
                    LocalString = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Sonic Velocity Accuracy") & " = "
                    Select Case .SonicSpeedAccuracy
                        Case AccuracyEnum.Standard
                            LocalString = LocalString & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Standard")
                        Case AccuracyEnum.High
                            LocalString = LocalString & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "High")
                    End Select
                    List1.Items.Add(LocalString)

                End With

        End Select

        'Gamma values
        With SystemData
            If .GammaSource = GammaSourceEnum.AutomaticCalc Then
                LocalString = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Specific Heat Ratio Accuracy") & " = "
                Select Case .GammaAccuracy
                    Case AccuracyEnum.Standard
                        LocalString = LocalString & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Standard")
                    Case AccuracyEnum.High
                        LocalString = LocalString & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "High")
                End Select
            Else
                LocalString = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Specific Heat Ratio User Specified") & " = " _
                    & FormattedNumber(.GammaUser, OutputData.Digits, OutputData.Digits, OutputData.Digits)
            End If
            List1.Items.Add(LocalString)
        End With

        'Pressure
        With SystemData
            ' Pressure and temperature values use default number formatting, unlike the user
            ' gamma, which goes through FormattedNumber with OutputData.Digits.
            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Ambient Pressure") _
                    & "= " & .AmbientPressure & " " & GetCustomDisplayUnit(UnitsEnumConstants.unitsPressure, .AmbientPressureUnits))

            'Gravitational acceleration
            Select Case .AccelerationSource
                Case AccelerationSourceEnum.LinearAcceleration
                    ' "g" is singular only when Gravity is exactly 1.
                    If .Gravity = 1 Then
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Gravitational Acceleration") & "= " & .Gravity & " g")
                    Else
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Gravitational Acceleration") & "= " & .Gravity & " g's")
                    End If
                ' In the rotational case the same Gravity field is shown as a speed in rpm.
                Case AccelerationSourceEnum.RotationalAcceleration
                    List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Rotational Velocity") & "= " & .Gravity & " rpm")
            End Select

            'Standard pressure and temperature
            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Standard Pressure") _
                        & "= " & .STPPressure & " " & GetCustomDisplayUnit(UnitsEnumConstants.unitsPressure, .STPPressureUnits))

            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Standard Temperature") _
                        & "= " & .STPTemperature & " " & GetCustomDisplayUnit(UnitsEnumConstants.unitsTemperature, .STPTemperatureUnits))

            'Turbulent flow
            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Turbulent Flow Above Reynolds Number") & "= " _
                        & .ReTransTurb)

            'Laminar flow
            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES,
                                                "Laminar Flow Below Reynolds Number") & "= " _
                        & .ReTransLam)

        End With

    End Sub

#End Region

    Friend Sub GeneralPFAInfo(ByRef List1 As ListBox, ByVal AddBlankLine As Boolean)

        'PFA is no longer supported -- empty this routine...

    End Sub

    Friend Function GetTabIndex(ByRef LocalTab As TabControl, Optional ByRef TabTag As Integer = -9999, Optional ByRef TabKey As String = "") As Integer

        'Given a tab, this function finds the tab index with the specified tag value. It simply returns the tab index
        ' if no tag value is passed to the function

        If EXE_Mode Then On Error Resume Next
        Dim LocalIndex As Integer = 0
        Dim TabNo As Integer

        With LocalTab
            ' Pages are scanned in order and the first match wins. A non-empty TabKey takes
            ' precedence over TabTag. With neither given, or with no match, 0 is returned.
            For TabNo = 0 To .TabPages.Count - 1
                If Not String.IsNullOrEmpty(TabKey) Then
                    If .TabPages(TabNo).Text = TabKey Then
                        LocalIndex = TabNo
                        Exit For
                    End If
                Else
                    If TabTag > -9999 Then
                        If .TabPages(TabNo).Tag = TabTag Then
                            LocalIndex = TabNo
                            Exit For
                        End If
                    End If
                End If
            Next TabNo
        End With

        Return LocalIndex
    End Function

    Friend Function GetTabIndex(ByRef LocalTab As RENVEVIATab, Optional ByRef TabTag As Integer = -9999, Optional ByRef TabName As String = "") As Integer

        'Given a tab, this function finds the tab index with the specified tag value. It simply returns the tab index
        ' if no tag value is passed to the function

        If EXE_Mode Then On Error Resume Next
        Dim LocalIndex As Integer = 0
        Dim TabNo As Integer

        With LocalTab
            ' Same rules as the TabControl overload, but matching uses the page Name. A result
            ' of 0 cannot tell the first page apart from no match.
            For TabNo = 0 To .TabPages.Count - 1
                If Not String.IsNullOrEmpty(TabName) Then
                    If .TabPages(TabNo).Name = TabName Then
                        LocalIndex = TabNo
                        Exit For
                    End If
                Else
                    If TabTag > -9999 Then
                        If .TabPages(TabNo).Tag = TabTag Then
                            LocalIndex = TabNo
                            Exit For
                        End If
                    End If
                End If
            Next TabNo
        End With

        Return LocalIndex
    End Function

    Friend Function IsAtleastOneShown(ByRef JctType As Integer, ByRef WindowType As Integer) As Boolean

        'This function determines whether at least one junction of JctType is shown (or turned on if WindowType = ShowInModelData)
        'This is only to determine whether a junction of a particular type should be shown in the Output window tables.

        Dim JctNo As Integer

        If EXE_Mode Then On Error Resume Next

        'Don't bother if there aren't going to be any junctions of a particular type
        If NumberOfComponentTypes(JctType) = 0 Then
            IsAtleastOneShown = False
            Exit Function
        End If

        IsAtleastOneShown = False
        For JctNo = 1 To MaxJctIndex
            If JctObj(JctNo).JctType = JctType Then
                Select Case WindowType
                    Case WindowTypeEnum.etvOutputEnum
                        If JctObj(JctNo).ShowInOutput Then
                            IsAtleastOneShown = True
                        End If
                    Case WindowTypeEnum.etvModelDataEnum
                        If JctObj(JctNo).ShowInModelData Then
                            IsAtleastOneShown = True
                        End If
                End Select
                If IsAtleastOneShown Then Exit For
            End If
        Next JctNo

    End Function

    Friend Function IsOutputGroupUsed(ByRef Group As Integer, ByRef PipeOrJct As objtypesEnum) As Boolean

        'IsOutputGroupUsed takes the output group and ojbject type and determines whether there are any outputs with
        '   output flag greater than 0.

        Dim ParamNo As Integer

        If EXE_Mode Then On Error Resume Next

        'Initialize
        IsOutputGroupUsed = False

        'Work differently for pipes and junctions
        If PipeOrJct = objtypesEnum.objtypePipe Then
            'Only loop thru number of pipe output parameters
            For ParamNo = 1 To 198
                'Only count parameters that are being shown and not calculated internally for sizing purposes
                With PipeOutputParams(ParamNo)
                    ' Returns on the first parameter found in the group. The fixed loop bounds
                    ' limit which entries are checked.
                    If .OutputGroup = Group And .DisplayStatus >= DisplayStatusEnum.notShown Then
                        IsOutputGroupUsed = True
                        Exit Function
                    End If
                End With
            Next ParamNo
        Else
            'Loop thru parameters
            For ParamNo = 1 To 70
                'Only count parameters that are being shown and not calculated internally for sizing purposes
                With JctOutputParams(ParamNo)
                    If .OutputGroup = Group And .DisplayStatus >= DisplayStatusEnum.notShown Then
                        IsOutputGroupUsed = True
                        Exit Function
                    End If
                End With
            Next ParamNo
        End If

    End Function

    Friend Function GetOutputGroupName(ByRef Group As Integer) As String

        'Given an output group number, this function returns a string containing the group name

        Select Case Group
            ' Names are fixed English text, not looked up through LanguageObj. A group outside
            ' these cases returns Nothing.
            Case OutputGroupEnum.Pressure : Return "Pressure"
            Case OutputGroupEnum.Flow : Return "Flow"
            Case OutputGroupEnum.Temperature : Return "Temperature"
            Case OutputGroupEnum.Enthalpy : Return "Enthalpy"
            Case OutputGroupEnum.Density : Return "Density"
            Case OutputGroupEnum.Entropy : Return "Entropy"
            Case OutputGroupEnum.Transport : Return "Transport"
            Case OutputGroupEnum.Fluid : Return "Fluid"
            Case OutputGroupEnum.Geometry : Return "Geometry"
            Case OutputGroupEnum.Thermal : Return "Thermal"
            Case OutputGroupEnum.Sizing : Return "Sizing"
            Case OutputGroupEnum.Other : Return "Other"
        End Select

    End Function

    Friend Sub OutputEditCopy()

        'Copy is available if the focus is in a listbox or grid control, but not in a C1 report control

        'New procedure 4/24/03:  Puts a lot of output into the clipboard quickly, but without adding cell borders
        ' or any other formatting.

        If EXE_Mode Then On Error Resume Next
        Dim ErrString As String
        Dim SB As StringBuilder
        Dim RowNo As Integer
        Dim List1 As ListBox

        ' Demo1 blocks copying before the clipboard or any control is touched.
        If DemoType = DemoTypeEnum.Demo1 Then
            ErrString = "You cannot copy output to clipboard in Demo Option 1."
            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        SB = New StringBuilder

        'May be a listbox or grid
        If TypeOf FORMOutput.ActiveControl Is ListBox Then
            List1 = CType(FORMOutput.ActiveControl, ListBox)
            With List1
                For RowNo = 0 To .Items.Count - 1
                    If .SelectedIndices.Contains(RowNo) Then
                        ' Selected rows are copied in list order, each ending with a newline,
                        ' including the last.
                        SB.Append(.Items.Item(RowNo).ToString & ControlChars.NewLine)
                    End If
                Next RowNo
            End With
        ElseIf TypeOf FORMOutput.ActiveControl Is C1FlexGridClassic Then
            ' Any active FlexGrid is cast to RENVEVIAGrid. The grid copies its own selection, and the
            ' sub exits before the clipboard is cleared below.
            Dim AFTActiveGrid As RENVEVIAGrid = CType(FORMOutput.ActiveControl, RENVEVIAGrid)
            With AFTActiveGrid
                .CopySelection()
            End With
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' Reached for a ListBox or any other control type. The clipboard is always cleared here,
        ' and text is placed only if at least one row was selected, so an empty selection leaves
        ' the clipboard empty.
        My.Computer.Clipboard.Clear()
        ' Place a string on the clipboard.
        If SB.Length > 0 Then My.Computer.Clipboard.SetText(SB.ToString)

    End Sub

    Public Function PipeParameterText(ByVal Index As Integer) As String

        Return PipeOutputParams(Index).OutputCtrlName


    End Function

#Region "Set Output Parameters"

    Friend Sub SetOutputParamDisplayStatus(ByRef LocalOutputParams() As OutputParameter, ByRef NumParams As Integer, _
        ByRef LocalDisplay() As OutputDisplayStruct, ByRef NumShown As Integer)

        'This procedure takes the solver tag variable and sets DisplayStatus for whether or not it is in the active output table

        Dim ParamNo As Integer
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        'First, turn off all output parameters
        For ParamNo = 1 To NumParams
            With LocalOutputParams(ParamNo)
                ' Only positive statuses are reset to 0. Zero and negative statuses survive, so
                ' parameters holding them keep their state across calls.
                If .DisplayStatus > 0 Then
                    .DisplayStatus = 0
                End If
            End With
        Next ParamNo

        'Set a value to the OutputParams array for those parameters that are being shown/processed by the solver
        For ParamNo = 1 To NumShown
            ' ParamID must be a valid index into LocalOutputParams. The first NumShown entries of
            ' LocalDisplay are read, starting at 1.
            Index = LocalDisplay(ParamNo).ParamID

            With LocalOutputParams(Index)
                'Added 6/24/02: We want to be careful about not overwriting a single parameter
                'that is being used for sizing as separate pipes.
                'Consider: Pipe-Pipe-Jct example
                'Pipe 1 Length = 4.5
                'Pipe 2 Length = 8.5
                'Output pressure change - should do for both Pipe 1 and Pipe 2
                'End result should show output pressure change for: Pipe 1, Pipe 2 and TOTAL!!!
                If .DisplayStatus = DisplayStatusEnum.notShown Then
                    'Unused: Show parameter again
                    .DisplayStatus = DisplayStatusEnum.shownNeedsValue
                ' A ParamID listed once becomes shownNeedsValue. Listed a second time it becomes
                ' shownTOTAL, so one parameter shared by two sized pipes also gets a total. A
                ' third or later listing leaves shownTOTAL unchanged.
                ElseIf .DisplayStatus = DisplayStatusEnum.shownNeedsValue Then
                    'Second time a parameter is listed -- do TOTAL.
                    .DisplayStatus = DisplayStatusEnum.shownTOTAL
                End If
            End With
        Next ParamNo

    End Sub

#End Region

    Public Sub SizeOutputGrids(ByRef ShowGeneralArea As Boolean, ByRef ShowPipeArea As Boolean, ByRef ShowJunctionArea As Boolean)

        Dim i As Integer
        Dim LocalControlString As String
        Dim TotalHeightAvailable As Single
        Dim NumPanels As Integer
        Dim TimeStepShown As Boolean
        Dim TimeSliderHeight As Single

        'This procedure fills and sizes all objects on the output window form
        FORMOutput.s1.Visible = ShowGeneralArea
        FORMOutput.s2.Visible = ShowPipeArea
        Dim ControlTag As Integer
        Dim IsPressDrop As Boolean = False
        Dim IsTransient As Boolean = False
        If EXE_Mode Then On Error Resume Next
        Dim ShowSonic As Boolean = False
        Dim PFAResultsAreTransient As Boolean = False
        ' ShowSonic is always True here, while IsPressDrop, IsTransient and PFAResultsAreTransient
        ' stay False. As a result, sonic-related controls follow the area flags alone, LST_PFA
        ' ends hidden, and the transient slider and buttons stay hidden.
        ShowSonic = True
        PFAResultsAreTransient = False

#Region "Determine whether time step output should be shown"

        ' Time step controls appear only when XTS is enabled and the analysis type is transient
        ' XTS. In that case 22 pixels are reserved for the slider strip.
        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            TimeStepShown = True
            TimeSliderHeight = 22
        Else
            TimeStepShown = False
            TimeSliderHeight = 0
        End If

#End Region

        'Set the size of the output grids first to fill all windows not being shown
        NumPanels = 0
        If ShowGeneralArea Then NumPanels = NumPanels + 1
        If ShowPipeArea Then NumPanels = NumPanels + 1
        If ShowJunctionArea Then NumPanels = NumPanels + 1

        'Determine the height of each panel
        With FORMOutput
            ' The height left after the time slider strip is split evenly among the shown areas.
            ' For example, a 622-pixel client area with the slider and three areas gives (622 -
            ' 22) / 3 = 200 each. When no area is shown, NumPanels is 0 and the floating-point
            ' division gives infinity or NaN instead of raising an error.
            TotalHeightAvailable = (.ClientRectangle.Height - TimeSliderHeight) / NumPanels

            'General results and event messages
            .P1.Visible = ShowGeneralArea
            .TAB_GeneralOutput.Visible = ShowGeneralArea
            .LST_GeneralOutput.Visible = ShowGeneralArea
            .TREE_Warnings.Visible = ShowGeneralArea
            .TREE_DesignAlerts.Visible = ShowGeneralArea

            .LST_SonicChoking.Visible = ShowGeneralArea And (ShowSonic Or PFAResultsAreTransient)

            '5/18/17: removed PFA output from everything.
            If IsPressDrop Or PFAResultsAreTransient Then
                If FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse Then
                    .LST_PFA.Visible = ShowGeneralArea
                Else
                    .LST_PFA.Visible = False
                End If
            Else
                .LST_PFA.Visible = False
            End If

            ' Only event lists tagged "1" follow ShowGeneralArea. Any other event list keeps its
            ' current visibility.
            If .LST_EventMessagesByJct.Tag = "1" Then
                .LST_EventMessagesByJct.Visible = ShowGeneralArea
            End If
            If .LST_EventMessagesByTime.Tag = "1" Then
                .LST_EventMessagesByTime.Visible = ShowGeneralArea
            End If

            'Pipes and junctions
            .P2.Visible = ShowPipeArea
            .TAB_PipeOutput.Visible = ShowPipeArea
            ' The transient grid slider and buttons start hidden on every call. Only a pipe tab
            ' tagged -7 can turn them back on.
            .SLD_TransientGrid.Visible = False
            .pnlPipeTimeSlider.Visible = False
            .BTN_TransientGrid_BackOne.Visible = False
            .BTN_TransientGrid_ForwardOne.Visible = False
            .BTN_TransientGrid_ToBeginning.Visible = False
            .BTN_TransientGrid_ToEnd.Visible = False

            For i = 0 To .TAB_PipeOutput.TabPages.Count - 1
                LocalControlString = CStr(.TAB_PipeOutput.TabPages.Item(i).Tag)
                ControlTag = CInteger(LocalControlString, False)

                Select Case ControlTag
                    Case -1
                        .GRD_PipeInternal.Visible = ShowPipeArea And (ShowSonic Or PFAResultsAreTransient)
                    Case -2
                        .GRD_PipeComposition.Visible = ShowPipeArea And (ShowSonic Or PFAResultsAreTransient)
                    Case -3
                        .GRD_PipeConstraints.Visible = ShowPipeArea
                    Case -4
                        .GRD_PipeOptOutput.Visible = ShowPipeArea
                    Case -5
                        .GRD_PipeDBSource.Visible = ShowPipeArea
                    Case -6
                        .GRD_PipeHeatTransfer.Visible = ShowPipeArea
                    Case -7
                        .GRD_TransientPipeOutput.Visible = ShowPipeArea
                        .SLD_TransientGrid.Visible = ShowPipeArea And (IsTransient Or PFAResultsAreTransient)
                        .pnlPipeTimeSlider.Visible = ShowPipeArea And (IsTransient Or PFAResultsAreTransient)
                        .BTN_TransientGrid_BackOne.Visible = ShowPipeArea And (IsTransient Or PFAResultsAreTransient)
                        .BTN_TransientGrid_ForwardOne.Visible = ShowPipeArea And (IsTransient Or PFAResultsAreTransient)
                        .BTN_TransientGrid_ToBeginning.Visible = ShowPipeArea And (IsTransient Or PFAResultsAreTransient)
                        .BTN_TransientGrid_ToEnd.Visible = ShowPipeArea And (IsTransient Or PFAResultsAreTransient)
                    Case -10
                        .GRD_TransientPipeMaxMin.Visible = ShowPipeArea
                    Case -11
                        .GRD_ForceSummary.Visible = ShowPipeArea
                    ' A pipe tab whose tag matches none of the cases above shows the main pipe
                    ' output grid.
                    Case Else
                        .GRD_PipeOutput.Visible = ShowPipeArea
                End Select
            Next i

            .P3.Visible = ShowJunctionArea
            .TAB_JunctionOutput.Visible = ShowJunctionArea

            For i = 0 To .TAB_JunctionOutput.TabPages.Count - 1
                LocalControlString = CStr(.TAB_JunctionOutput.TabPages.Item(i).Tag)
                ControlTag = CInteger(LocalControlString, False)
                Select Case ControlTag
                    Case -1
                        .GRD_JunctionLoss.Visible = ShowJunctionArea
                    Case -2
                        .GRD_JctComposition.Visible = ShowJunctionArea And (ShowSonic Or PFAResultsAreTransient)
                    Case -5
                        .GRD_JunctionDBSource.Visible = ShowJunctionArea
                    Case -7
                        .GRD_JunctionTransient.Visible = ShowJunctionArea
                    Case Is <= -300
                        'Constraints tab
                        ControlTag = Math.Abs(ControlTag + 300)
                        ' Constraint tabs carry tags of -300 and below. The grid index is the
                        ' distance below -300, so a tag of -300 selects grid 0 and a tag of -302
                        ' selects grid 2.
                        .GRDLST_JunctionConstraints(ControlTag).Visible = ShowJunctionArea
                    ' Any other junction tab tag is used directly as the index into
                    ' GRDLST_JunctionOutput.
                    Case Else
                        'Output tab
                        .GRDLST_JunctionOutput(ControlTag).Visible = ShowJunctionArea
                End Select
            Next i
            .PIC_TimeStep.Visible = TimeStepShown
            If TimeStepShown Then
                .LBL_TimeStep.Visible = True
                .SLD_TimeStep.Visible = True
                .BTN_TimeStep_ToBeginning.Visible = True
                .BTN_TimeStep_BackOne.Visible = True
                .BTN_TimeStep_ForwardOne.Visible = True
                .BTN_TimeStep_ToEnd.Visible = True
            End If
        End With

        'Next, fill the necessary grids -- this is active depending on the window type

        If ShowGeneralArea Then SetGeneralToTab(3)

        If ShowPipeArea Then
            With FORMOutput
                .GRD_PipeInternal.Row = 0
                .GRD_PipeInternal.Col = 0
            End With
            SetPipeGridToTab(3)
        End If

        If ShowJunctionArea Then SetJctGridToTab(3)

        If TimeStepShown Then FORMOutput.PIC_TimeStep.Visible = True Else FORMOutput.PIC_TimeStep.Visible = False

        'Finally -- change the control borders
        SetControlBorders(FORMOutput.TAB_GeneralOutput, 3)
        SetControlBorders(FORMOutput.TAB_JunctionOutput, 3)
        SetControlBorders(FORMOutput.TAB_PipeOutput, 3)

    End Sub

    Public Sub ArrangeFormOutput()

        If FORMOutput Is Nothing Then Exit Sub

        ' The directions label replaces the grids only when there is no output and no
        ' multi-scenario warning. A warning alone is enough to lay out the grids.
        If OutputData.IsThereOutput = 0 AndAlso Not MultiScenarioOutputWarningExists Then
            'NOTE: 8/5/02
            'When a system is run in steady state, the special flag IsProcessOutputResults
            'is not set by the solver and EVERY parameter will have output value set to RD_GEN_VAR_UNKNOWN
            'Running a system in regular transient will set a single output parameter for the table,
            'so will not be affected.
            'A system run in transient XTS will reset StoredPipeResults but not IsProcessOutputResults,
            'so this check will work fine in this case as well
            With FORMOutput
                .LBL_Directions.Visible = True
            End With
        Else
            With FORMOutput
                .LBL_Directions.Visible = False
            End With

            'Initialize table objects if first model created -- user not going to DATA LOADER

            ' Call seleted TAB
            SizeOutputGrids(True, True, True) ' 'will set focus to selected tab

            'NOTE 18-Sept-06
            '.Redraw is disabled, thus ".Visible" setting will not re-draw the visible change on the output forms,
            'this is normal windows behavior.
            'We do now expand the output grids when the user runs the model.
            'Thus .z.Arrange is no longer run as it will removed the expansion of the output formatting.

            With FORMOutput
                'Added 2/8/07: Don't show the output grid at all if there is no real output.
                If .GRD_PipeOutput.Cols < 2 Or .GRD_PipeOutput.Rows < 2 Then
                    ' Grids with fewer than two rows or columns are treated as holding no results
                    ' and are hidden after SizeOutputGrids has made them visible. Only the first
                    ' junction output grid is checked.
                    .GRD_PipeOutput.Visible = False
                End If

                If .GRDLST_JunctionOutput(0).Cols < 2 Or .GRDLST_JunctionOutput(0).Rows < 2 Then
                    .GRDLST_JunctionOutput(0).Visible = False
                End If
            End With
        End If
        ' Print formatting is set up on both paths, including when only the directions label is
        ' shown.
        FORMOutput.SetupPrintFormatting()

    End Sub

    ''' <summary>
    ''' DeltaType also indexes JctOutputParams to find the unit type, so it must be a valid junction
    ''' output parameter number.
    ''' </summary>
    Public Function BuildDeltaString(ByRef Index As Integer) As String

        'This function takes the index to the JctDelta array and builds a string
        '   showing the parameter and the junctions between which the delta is taken

        If EXE_Mode Then On Error Resume Next

        'Start with the parameter string
        BuildDeltaString = GetDeltaSymbol(JctDeltas(Index).DeltaType)

        'Then add units if specified
        BuildDeltaString = BuildDeltaString & " (" & GetCustomDisplayUnit(JctOutputParams(JctDeltas(Index).DeltaType).UnitType, JctDeltas(Index).JctDeltaUnits.Trim) & ") "

        'Then add the junction order components
        BuildDeltaString = BuildDeltaString & "J" & ToSTR(Math.Abs(JctDeltas(Index).UpJct))
        ' The sign of a junction number records the side. Positive gives "(in)"; zero or negative
        ' gives "(out)". For example, UpJct = 5 and DownJct = -12 give "J5(in)->J12(out)" after
        ' the symbol and unit.
        If JctDeltas(Index).UpJct > 0 Then
            BuildDeltaString = BuildDeltaString & "(in)"
        Else
            BuildDeltaString = BuildDeltaString & "(out)"
        End If
        BuildDeltaString = BuildDeltaString & "->"
        BuildDeltaString = BuildDeltaString & "J" & ToSTR(Math.Abs(JctDeltas(Index).DownJct))
        If JctDeltas(Index).DownJct > 0 Then
            BuildDeltaString = BuildDeltaString & "(in)"
        Else
            BuildDeltaString = BuildDeltaString & "(out)"
        End If

    End Function
    Public Sub ChangeJctDeltas(ByRef OldTagValue As Integer, ByRef NewTagValue As Integer)

        'This routine takes the job and number ID, and reformats any junction delta grid values with that job and number.

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        For i = 1 To NumJctDeltas

            If Math.Abs(JctDeltas(i).UpJct) = OldTagValue Then
                ' Renumbering multiplies by the old sign so each end keeps its in/out side. For
                ' example, UpJct = -7 renamed from 7 to 9 becomes -9.
                JctDeltas(i).UpJct = NewTagValue * Math.Sign(JctDeltas(i).UpJct)
            Else
                If Math.Abs(JctDeltas(i).DownJct) = OldTagValue Then
                    JctDeltas(i).DownJct = NewTagValue * Math.Sign(JctDeltas(i).DownJct)
                End If
            End If
        Next i

        ' Scenario records receive the same old/new pair after the local delta list has been
        ' renumbered.
        ScenarioMgr.ChangeJctDeltaTags(OldTagValue, NewTagValue)

    End Sub

End Module
