' Manages the selection controls of the graph data form and applies the chosen settings to the
' shared graph form. Buttons add, remove or clear pipe stations and junctions in list boxes, and
' bulk-select pumps and control valves. Pipe stations come from tree nodes whose Tag holds a
' two-letter kind prefix and a six-digit pipe index; each is stored under a
' "P<number><tab><section>" label, with the outlet's section value negative. Edits raise the
' form's DirtySet and DirtyLegend flags, and the pump and valve handlers snapshot the list first
' so DirtySet rises only on a real change. ApplyLegendToCurrentGraph must pass ValidateMe, then
' sets the title, legend and axis Dirty flags, dispatches on mFormUsageType, clears those flags
' and configures animation on GlobalDeclarations.FORMGraph; Option Compare Text makes string
' matches here, such as the Tag prefix, case-insensitive.
Option Compare Text

Imports CodeBase.CommonNumbers
Imports CodeBase.CommonStrings
Imports CodeBase.Common_Mod

Partial Friend Class GraphData_Form
	Inherits System.Windows.Forms.Form
	
	'Flags used to indicate whether various portions of graph have changed and need to be updated
	
	'Added  for debug purposes:

    Private Sub LoadPipeSectionsIntoPFATree()
    End Sub

	''' <summary>
	''' Empty body, so a call returns with the tree unchanged.
	''' </summary>
	Private Sub LoadPipeSectionsIntoTree()
    End Sub

    ''' <summary>
    ''' Builds the suffix shown after a transient pipe station, chosen by
    ''' CurrentTransientPipeAdditionalInfoMode: the station's distance along the pipe, its
    ''' elevation, or both. Every value is converted from feet into the units set on the pipe. If
    ''' the mode is none of the three, or any lookup throws, the result is the empty string.
    ''' </summary>
    Private Function GetPipeTransientAdditionalText(ByVal PipeIndex As Integer, ByVal PipeSection As Integer) As String
        Dim pipeunits As String
        Dim pipeconversion As Single
        Dim sectlens As Single
        'UPGRADE_NOTE: pipelenu was upgraded to pipelenu_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim pipelenu_Renamed As Single

        Dim eleunits As String
        Dim eleconversion As Single
        Dim eleu As Single
        Dim sectelev As Single
        Dim transPipeIndex As Integer
        Dim newtext As String = ""
        Dim pipelentext As String = ""
        Dim pipeeltext As String = ""
        Try

            If (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Length) Or _
                    (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Both) Then
                pipeunits = GlobalDeclarations.PipeObj(PipeIndex).LengthUnits
                ' Factor that turns a value in feet into the pipe's own length units, for example
                ' about 0.3048 when the pipe uses meters.
                pipeconversion = Units_Mod.GetConversionFactor(UnitTypeEnum.UnitTypeLength, "feet", pipeunits)
                ' The transient output file indexes pipes differently from PipeObj, so the model
                ' pipe Number is mapped to that file's index before any output value is read.
                transPipeIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(PipeIndex).Number, 0)
                ' Distance to the station scales the total length by the section's share of the
                ' computing sections. Example: a 1000 ft pipe with 4 computing sections gives 1000
                ' * 3 / 4 = 750 ft for section 3.
                sectlens = TransOutFile.GetPipeInputValue(transPipeIndex, TransientOutputFile.PipeInputDataEnum.pipeinputLenTotFeet, 0) * (PipeSection) / TransOutFile.PipeNumComputeSec(transPipeIndex)
                ' At the last section the total length stored on the model pipe is used in place
                ' of the scaled output-file value.
                If PipeSection = TransOutFile.PipeNumComputeSec(transPipeIndex) Then
                    sectlens = GlobalDeclarations.PipeObj(PipeIndex).LengthTotalFeet
                End If
                ' Converted into display units; with the 750 ft example and a feet-to-meters
                ' factor the shown value is about 228.6.
                pipelenu_Renamed = sectlens * pipeconversion
                ' Text is the value formatted with OutputData.Digits, then a space and the unit
                ' name, e.g. "750 feet".
                pipelentext = (FormattedNumber(pipelenu_Renamed, pipelenu_Renamed, pipelenu_Renamed, OutputData.Digits) + " " + pipeunits)
            End If

            If (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Elevation) Or _
                (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Both) Then
                eleunits = GlobalDeclarations.PipeObj(PipeIndex).ElevationUnits
                ' Elevations use their own unit setting, so a pipe can show length in one unit and
                ' elevation in another.
                eleconversion = Units_Mod.GetConversionFactor(UnitTypeEnum.UnitTypeLength, "feet", eleunits)
                ' The index is looked up again here because the length block may have been skipped
                ' in Elevation mode.
                transPipeIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(PipeIndex).Number, 0)
                ' Elevation at the given section is read from the transient output file and
                ' treated as feet by the conversion below.
                sectelev = TransOutFile.GetPipeZSecElev(transPipeIndex, PipeSection)
                eleu = sectelev * eleconversion
                pipeeltext = (FormattedNumber(eleu, eleu, eleu, OutputData.Digits) + " " + eleunits)
            End If

            ' Each mode returns a leading space plus the AddParen result; in Both mode the inner
            ' text is "L:" length and " | E:" elevation, e.g. "L:750 feet | E:12 feet".
            If (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Elevation) Then
                Return (" " & AddParen(pipeeltext, False))
            ElseIf (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Length) Then
                Return (" " & AddParen(pipelentext, False))
            ElseIf (CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Both) Then
                Return (" " & AddParen("L:" + pipelentext + " | E:" + pipeeltext, False))
            End If

        Catch ex As Exception
        End Try
        ' Reached when no mode matched or when the Catch above swallowed an exception.
        Return ""
    End Function

    ''' <summary>
    ''' Adds the station picked in the pipe tree to the transient pipe list, enables Remove, then
    ''' lets ValidateMe refresh the form state.
    ''' </summary>
    Private Sub BTN_AddPipe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_TransientPipeSelectAddPipe.Click
        AddNode(TVW_TransientPipeSelect.SelectedNode, lst_TransientPipeSections)
        btn_TransientPipeSelectRemovePipe.Enabled = True
        Call ValidateMe()
    End Sub

    ''' <summary>
    ''' Turns a tree node into a list entry: the Tag's first two letters pick inlet ("pi"), outlet
    ''' ("pe") or numbered station ("po"), and characters 3 to 8 give the PipeObj index. The entry's
    ''' value is the section number: 0 for the inlet, minus the section count for the outlet. A pipe
    ''' station already in the list is only selected again, and any other prefix adds nothing.
    ''' </summary>
    Public Sub AddNode(ByVal node As System.Windows.Forms.TreeNode, ByVal list As RENVEVIAListBox)
        If (node Is Nothing) Then Exit Sub

        ' The six-character text is converted to Integer implicitly; a Tag whose characters there
        ' are not digits makes this conversion throw.
        Dim pipeIndex As Integer = node.Tag.Substring(2, 6)   ' ex. "pe012345" cast as integer = 12345
        Dim sectionIndex As Integer
        Dim pipeNumberText As String
        Dim sectionText As String
        Dim listboxtext As String

        ' Under Option Compare Text, a prefix such as "PE" matches the same case as "pe".
        Select Case node.Tag.Substring(0, 2)     'ex. "pe012345"  "pe" portion
            Case "pi"     ' pipe inlets
                sectionIndex = 0 ' pipe inlets
                sectionText = "Inlet"
            Case "pe"     ' pipe outlet
                ' Example: a pipe with 10 sections stores -10 for its outlet, which keeps it apart
                ' from the inlet's 0.
                sectionIndex = -PipeObj(pipeIndex).NSections 'Same as inlet but negative
                sectionText = "Outlet"
            Case "po"
                ' A "po" Tag of 9 characters or fewer has no section digits, so the node is
                ' ignored.
                If (node.Tag.Length <= 9) Then Exit Sub 'Must a have section number
                ' Section digits are taken from the Tag through RightX with 9 and converted with
                ' CInt.
                sectionIndex = CInt(RightX(node.Tag, 9))
                'Note: the section number used here has not been subtracted for the
                'inlet node, and the outlet has not been subtracted by number sections
                sectionText = ToSTR(sectionIndex)
                ' Only the PFA station list relabels section 0 and the last section as Inlet and
                ' Outlet; other lists keep the numeric label.
                If ((list Is lst_PFAPipeStationSelected) = True) Then
                    'Update the text if in the PFA list box
                    If sectionIndex = 0 Then
                        sectionText = ("Inlet")
                    ElseIf sectionIndex = PipeObj(pipeIndex).NSections Then
                        sectionText = ("Outlet")
                    End If
                End If
            ' Nothing is added, selected or flagged dirty for an unknown prefix.
            Case Else ' pipe sections are unknown so don't add
                Exit Sub
        End Select
        ' The label uses the pipe's Number, not its PipeObj index, so a pipe with index 5 and
        ' Number 12 shows as "P12".
        pipeNumberText = ("P" & ToSTR(PipeObj(pipeIndex).Number))
        listboxtext = pipeNumberText & vbTab & sectionText ' "P12345" & vbTab & "section xx"

        'Be sure this pipe(section) is not already in the list
        If ItemIsInList(list, listboxtext) Then
            'Already in the list, so only select it
        Else
            ' Duplicates are found by label text, so only a new label is stored, with its section
            ' value, and marks the legend for rebuild.
            list.RENVEVIAListAdd(listboxtext, sectionIndex)
            DirtyLegend = True
        End If

        ' New and existing entries are both selected, and DirtySet is raised either way so the
        ' graph data is refreshed.
        list.RENVEVIAListSetSelectedItem(listboxtext, True)
        DirtySet = True
    End Sub

    ''' <summary>
    ''' Closes the transient output file (passing False) before dismissing the dialog with a Cancel
    ''' result.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        TransOutFile.CloseFile(False)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empties the transient junction list; Remove is disabled because nothing is left to remove.
    ''' </summary>
    Private Sub BTN_ClearJunctions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_TransientJunctionsClearJunctions.Click
        lst_TransientJunctions.RENVEVIAList.Clear()
        btn_TransientJunctionsRemoveJunction.Enabled = False
        DirtySet = True
        Call ValidateMe()
    End Sub

    ''' <summary>
    ''' Empties the transient pipe station list; Remove is disabled because nothing is left to
    ''' remove.
    ''' </summary>
    Private Sub BTN_ClearPipes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_TransientPipeSelectClearPipes.Click
        lst_TransientPipeSections.RENVEVIAList.Clear()
        btn_TransientPipeSelectRemovePipe.Enabled = False
        DirtySet = True
        Call ValidateMe()
    End Sub

    Private Sub BTN_ForceDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_ForcesComponentsDefault.Click
    End Sub

    ''' <summary>
    ''' Maps a selection-choice index onto ListSelect: 0 passes -1, the value the Select All
    ''' handlers use, and 1 passes 0, the value the Select None handlers use. Choices 2 and 3 pass
    ''' 1, and 2 or 3 depending on whether List1 holds junctions. Choice 4 opens SelectSpecial_Form
    ''' for a hand-picked set.
    ''' </summary>
    Private Sub SelectList(ByRef Index As Integer, ByRef List1 As RENVEVIACheckedListBox, Optional ByRef IsJctListBox As Boolean = False)
        Dim UseIndex As Boolean
        ' With UseIndex False, every lookup below treats the dialog item's Value as a JctObj or
        ' PipeObj index and searches List1 for that object's Number.
        UseIndex = False
        Select Case Index
            Case 0
                ListSelect(-1, List1, UseIndex)
            Case 1
                ListSelect(0, List1, UseIndex)
            Case 2
                ListSelect(1, List1, UseIndex)
            Case 3
                If IsJctListBox = False Then
                    ListSelect(2, List1, UseIndex)
                Else
                    ListSelect(3, List1, UseIndex)
                End If

            Case 4
                Dim i As Integer
                Dim NewIndex As Integer
                Dim JctNodeNum As Integer
                Dim PipeNodeNum As Integer
                If IsJctListBox = True Then
                    ' Dialog is limited to junctions; its check marks are first seeded from
                    ' List1's current selection.
                    Dim aform As New SelectSpecial_Form(False)
                    With aform
                        .AllowOnlyObjType = SelectSpecial_Form.AllowObjType.AllowOnlyJunctions
                        For i = 0 To .LST_ShowJcts.Items.Count - 1
                            JctNodeNum = .LST_ShowJcts.Items(i).Value
                            If UseIndex = True Then
                                NewIndex = List1.RENVEVIAListGetIndex(JctNodeNum)
                            Else
                                NewIndex = List1.RENVEVIAListGetIndex(JctObj(JctNodeNum).Number())
                            End If

                            ' Items whose Number is not in List1 give an out-of-range index and
                            ' leave the dialog's check state alone.
                            If NewIndex >= 0 And NewIndex <= List1.Items.Count - 1 Then
                                If List1.GetSelected(NewIndex) = True Then
                                    .LST_ShowJcts.SetItemChecked(i, True)
                                Else
                                    .LST_ShowJcts.SetItemChecked(i, False)
                                End If
                            End If
                        Next i


                        ' Only an OK result copies the dialog's checks back into List1's
                        ' selection; Cancel leaves List1 untouched.
                        If aform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' List1 is hidden while the loop changes items and shown again
                            ' afterwards.
                            List1.Visible = False
                            ' Set the pipes or junctions selected
                            For i = 0 To .LST_ShowJcts.Items.Count - 1
                                JctNodeNum = .LST_ShowJcts.Items(i).Value
                                If UseIndex = True Then
                                    NewIndex = List1.RENVEVIAListGetIndex(JctNodeNum)
                                Else
                                    NewIndex = List1.RENVEVIAListGetIndex(JctObj(JctNodeNum).Number())
                                End If
                                If NewIndex >= 0 And NewIndex <= List1.Items.Count - 1 Then
                                    If .LST_ShowJcts.GetItemChecked(i) = True Then
                                        List1.SetSelected(NewIndex, True)
                                    Else
                                        List1.SetSelected(NewIndex, False)
                                    End If
                                End If
                            Next i
                            List1.SelectedIndex = -1
                            List1.Visible = True
                        End If
                    End With
                Else
                    ' Pipe branch works like the junction branch but reads and writes List1's
                    ' check marks rather than its selection.
                    Dim aform As New SelectSpecial_Form(False)
                    With aform
                        .AllowOnlyObjType = SelectSpecial_Form.AllowObjType.AllowOnlyPipes
                        For i = 0 To .LST_ShowPipes.Items.Count - 1
                            PipeNodeNum = .LST_ShowPipes.Items(i).Value
                            If UseIndex = True Then
                                NewIndex = List1.RENVEVIAListGetIndex(PipeNodeNum)
                            Else
                                NewIndex = List1.RENVEVIAListGetIndex(PipeObj(PipeNodeNum).Number())
                            End If
                            ' Same range guard as for junctions: a pipe absent from List1 keeps
                            ' the dialog's default check state.
                            If NewIndex >= 0 And NewIndex <= List1.Items.Count - 1 Then
                                If List1.GetItemChecked(NewIndex) = True Then
                                    .LST_ShowPipes.SetItemChecked(i, True)
                                Else
                                    .LST_ShowPipes.SetItemChecked(i, False)
                                End If
                            End If

                        Next i


                        ' On OK every found pipe takes the dialog's check state; Cancel changes
                        ' nothing.
                        If aform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            List1.Visible = False
                            For i = 0 To .LST_ShowPipes.Items.Count - 1
                                ' Set the pipes or junctions selected
                                PipeNodeNum = .LST_ShowPipes.Items(i).Value
                                If UseIndex = True Then
                                    NewIndex = List1.RENVEVIAListGetIndex(PipeNodeNum)
                                Else
                                    NewIndex = List1.RENVEVIAListGetIndex(PipeObj(PipeNodeNum).Number())
                                End If
                                If NewIndex >= 0 And NewIndex <= List1.Items.Count - 1 Then
                                    If .LST_ShowPipes.GetItemChecked(i) = True Then
                                        List1.SetItemChecked(NewIndex, True)
                                    Else
                                        List1.SetItemChecked(NewIndex, False)
                                    End If
                                End If
                            Next i
                            ' Clearing SelectedIndex removes the highlight but keeps the check
                            ' marks set by the loop.
                            List1.SelectedIndex = -1
                            List1.Visible = True
                        End If
                    End With
                End If

        End Select
    End Sub

    Private Sub BTN_IncludeFriction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Shows a help message chosen by mFormUsageType, one text per graph kind, in a message box
    ''' owned by this form.
    ''' </summary>
    Private Sub BTN_Info_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim HelpMessage As String
        Select Case mFormUsageType
            Case formusageEnum.formusagePumpSystemCurve

                HelpMessage = "Compressor/Fan curves are plotted against System Resistance curves for single compressor/fan or groups of compressor/fans. To Create the system curve, the compressor/fan flow rate is varied over the specified range by treating it as an assigned flow compressor/fan. The same limitations therefore exist as if the user modeled the compressor/fan as an assigned flow. Specifically , there must be sufficient reference pressures. See Help for more information."
            Case formusageEnum.formusageGraphSystemCurve
                HelpMessage = "System curves for a single junction connected to a single pipe. To create the system curve, the selected junction flow rate is varied over the specified range. See Help for more information."
            Case formusageEnum.formusageTransientWHPipeData
                HelpMessage = "Plots the data for selected pipe stations as it varies with time. Select the pipe stations you want to plot and add them to the list. The pipe stations available are those selected in the Transient Control window."
            Case formusageEnum.formusageTransientWHJctData
                HelpMessage = "Plots the data for a selected junction as it varies with time. Select the junction you want to plot and add it to the list. The junctions available are those selected in the Transient Control window."
            Case formusageEnum.formusageGraphProfile
                HelpMessage = "The flow path is specified by selecting the pipes that comprise the path. The path must be continuous. Multiple parameters can be plotted together if parameters are of same type (e.g., all pressures). Results are plotted against flow length."
            Case formusageEnum.formusageGraphGradeline
                HelpMessage = "The EGL, HGL and elevation profiles are plotted along a flow path. The flow path is specified by selecting the pipes that comprise the path. The path must be continuous. Results are plotted against flow length."
            Case formusageEnum.formusageGraphSolutions
                HelpMessage = "Choose the specific pipes or junctions of interest then select which parameters to graph. Multiple parameters can be plotted together if parameters are of same type (e.g., all pressures). Results are plotted against pipe or junction number."
            Case formusageEnum.formusageTransientXTSData
                HelpMessage = "Plots the data for a selected pipe or junction parameter as it varies with time. Select the pipes or junctions you want to plot and add it to the list. The junctions available are those selected in the Transient Control window."
            Case formusageEnum.formusageGraphSlurrySystemCurve
                HelpMessage = "Plots the system curve for a slurry in a single path of pipes. See Help for more information."
            Case formusageEnum.formusageTransientWHForceData
                HelpMessage = "Plots the force data for selected force sets as they vary with time. Select the force sets you want to plot from the list. The force sets available are those defined in the Transient Control window."
        End Select
        ShowMessage(HelpMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Removes the highlighted junction and marks the legend dirty only when something was actually
    ''' removed.
    ''' </summary>
    Private Sub BTN_RemoveJunction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_TransientJunctionsRemoveJunction.Click
        With lst_TransientJunctions
            If .SelectedIndex >= 0 Then
                .RENVEVIAList.Remove(CType(.SelectedItem, AFTListItem))
                DirtyLegend = True
            End If
            ' If no entry is selected after removal, Remove is disabled so it cannot act on an
            ' empty selection.
            If .SelectedIndex < 0 Then
                btn_TransientJunctionsRemoveJunction.Enabled = False
            End If
        End With
        ' DirtySet is raised even when nothing was selected, so a click with no selection still
        ' forces a data refresh.
        DirtySet = True
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Removes the highlighted pipe station, with the same legend and button rules as junction
    ''' removal.
    ''' </summary>
    Private Sub BTN_RemovePipe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_TransientPipeSelectRemovePipe.Click
        With lst_TransientPipeSections
            If .SelectedIndex >= 0 Then
                .RENVEVIAList.Remove(CType(.SelectedItem, AFTListItem))
                DirtyLegend = True
            End If
            If .SelectedIndex < 0 Then
                btn_TransientPipeSelectRemovePipe.Enabled = False
            End If
        End With
        ValidateMe()
        DirtySet = True
    End Sub
    ''' <summary>
    ''' Snapshot, change, compare: the list is stored only while DirtySet is False, then compared
    ''' after unchecking all, so DirtySet rises only if some item was checked. Once DirtySet is True
    ''' it stays True and the snapshot is skipped.
    ''' </summary>
    Private Sub BTN_SelectNonePumpSystemControlValves_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_PvSSelectNoneControlValves.Click
        If DirtySet = False Then
            StoreListSelections(chklst_PvSControlValves, NumSelectedObjects, SelectedObjects)
        End If
        ListSelect(0, chklst_PvSControlValves, True)
        If DirtySet = False Then
            DirtySet = CheckListSelectionChanged(chklst_PvSControlValves, NumSelectedObjects, SelectedObjects)
        End If
    End Sub
    ''' <summary>
    ''' Opens the help topic on pump vs. system curve methods.
    ''' </summary>
    Private Sub BTN_PumpSystemCurveGenerationHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        HelpSource.HelpLinks(HelpSource.HelpEnum.Pump_vs_System_Curve_Methods).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Same snapshot-and-compare pattern as Select None, but checks every control valve.
    ''' </summary>
    Private Sub BTN_SelectAllPumpSystemControlValves_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_PvSSelectAllControlValves.Click
        If DirtySet = False Then
            StoreListSelections(chklst_PvSControlValves, NumSelectedObjects, SelectedObjects)
        End If
        ListSelect(-1, chklst_PvSControlValves, True)
        If DirtySet = False Then
            DirtySet = CheckListSelectionChanged(chklst_PvSControlValves, NumSelectedObjects, SelectedObjects)
        End If
    End Sub

    ''' <summary>
    ''' Checks every pump, using the same snapshot-and-compare pattern to decide DirtySet.
    ''' </summary>
    Private Sub BTN_SelectAllPumpSystemPumps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_PvSSelectAllPumps.Click
        If DirtySet = False Then
            StoreListSelections(chklst_PvSMultiplePumps, NumSelectedObjects, SelectedObjects)
        End If

        'This is a special case. We don't use wants in the select all multiple pumps etc so any pumps
        'that are localized do not get a check mark but are selected. We want all points selected
        'to have a check mark
        ListSelect(-1, chklst_PvSMultiplePumps, True)
        ' Highlight is reset and moved to the first pump, so selected and checked items agree and
        ' a current item exists when the list is not empty.
        chklst_PvSMultiplePumps.SelectedItems.Clear()
        If chklst_PvSMultiplePumps.Items.Count > 0 Then
            chklst_PvSMultiplePumps.SelectedIndex = 0
        End If
        If DirtySet = False Then
            DirtySet = CheckListSelectionChanged(chklst_PvSMultiplePumps, NumSelectedObjects, SelectedObjects)
        End If
        ' With automatic flow range on, its handler is run again so the range is recomputed for
        ' the new pump set.
        If opt_PvSFlowRangeAutomatic.Checked = True Then
            opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New System.EventArgs())
        End If
        '   The .selectedIndex or the  MultiFlowRangeAutomatic flag not getting set so:
        chklst_PvSMultiplePumps_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Unchecks every pump and clears the highlight, leaving no current item.
    ''' </summary>
    Private Sub BTN_SelectNonePumpSystemPumps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_PvSSelectNonePumps.Click
        If DirtySet = False Then
            StoreListSelections(chklst_PvSMultiplePumps, NumSelectedObjects, SelectedObjects)
        End If
        ListSelect(0, chklst_PvSMultiplePumps, True)
        chklst_PvSMultiplePumps.SelectedItems.Clear()
        ' SelectedIndex -1 means no pump is current before the handlers below run.
        chklst_PvSMultiplePumps.SelectedIndex = -1
        If DirtySet = False Then
            DirtySet = CheckListSelectionChanged(chklst_PvSMultiplePumps, NumSelectedObjects, SelectedObjects)
        End If
        ' Automatic flow range is recomputed for the now-empty pump set.
        If opt_PvSFlowRangeAutomatic.Checked = True Then
            opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New System.EventArgs())
        End If
        '   The .selectedIndex or the  MultiFlowRangeAutomatic flag not getting set so:
        chklst_PvSMultiplePumps_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Pushes this form's choices to the shared graph form and draws the graph for the current
    ''' usage type. Returns False only when ValidateMe rejects the input, and then nothing on the
    ''' graph form changes. Otherwise it dispatches to the matching legend or plot routine, clears
    ''' the title, legend and axis flags, sets animation mode and type, and returns True.
    ''' </summary>
    Private Function ApplyLegendToCurrentGraph() As Boolean
        Dim TempLegend As Boolean
        Dim AnimationMode As AnimationModeEnum

        ApplyLegendToCurrentGraph = False
        If ValidateMe() = False Then Exit Function

        ' Multi-graph panel is hidden before redrawing.
        GlobalDeclarations.FORMGraph.pnlMultiGraph.Visible = False

        ' Skip state is reset so the new plot starts with no data skipped and a skip interval of
        ' 1.
        SkippedData = False
        skipdata = 1

        ' Records which kind of graph was built, for later calls that compare against the current
        ' usage type.
        GraphTypeLastTime = mFormUsageType

        GlobalDeclarations.FORMGraph.RunningSolverForSystemCurve = False
        AnimationMode = GlobalDeclarations.FORMGraph.AnimationMode
        ' Any animation that is paused, initializing or playing is terminated before the graph is
        ' rebuilt.
        Select Case AnimationMode
            Case AnimationModeEnum.AnimationModePause, AnimationModeEnum.AnimationModeInitialize, _
            AnimationModeEnum.AnimationModePlay
                GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeTerminate
        End Select

        Select Case mFormUsageType
            Case formusageEnum.formusageGraphProfile
                GlobalDeclarations.FORMGraph.AnimtaionTimeUnits = cmb_ProfileAnimationTimeUnits.RENVEVIAListSelectedNameText
            Case formusageEnum.formusageGraphGradeline
                GlobalDeclarations.FORMGraph.AnimtaionTimeUnits = cmb_GradelineAnimationTimeUnits.RENVEVIAListSelectedNameText
        End Select

        'The only use for these variable is as flags to indicate when objects have their properties
        DirtyGraphTitle = True
        ' All title, legend and axis flags are raised so every part of the graph is rebuilt during
        ' this apply; the design-alert flags start cleared.
        DirtyLeftTitle = True
        DirtyBottomTitle = True
        DirtyLegend = True
        DirtyYAxis = True
        MaxDesignAlertExistsY1 = False
        MinDesignAlertExistsY2 = False

        '?This was used in Graph when showing paramters vs. parameters and needed
        'so solver could determin if it was able to plot anything on other side of legend
        GlobalDeclarations.FORMGraph.EqualXDataPoints = True

        'Only set default is one has not already be set
        Select Case mFormUsageType
            ' TempLegend starts False, so the default legend is set for this usage type.
            Case formusageEnum.formusagePumpSystemCurve
                If TempLegend = False Then SetDefaultLegendNew(TempLegend)
            Case formusageEnum.formusageGraphSystemCurve
                ' System curve plots run the solver, so the graph form is told a system-curve
                ' solve is in progress until the reset below.
                GlobalDeclarations.FORMGraph.RunningSolverForSystemCurve = True
            Case formusageEnum.formusageTransientWHPipeData
                If TempLegend = False Then SetDefaultLegendNew(TempLegend)
                'Need to save legend description here probably based off of first pipe section number
                'Need to set warning flag s.t. user no longer can changed units of pressure from calibration units (psig or
                'pisa) to another unit
            Case formusageEnum.formusageTransientWHJctData
                If TempLegend = False Then SetDefaultLegendNew(TempLegend)

                'Need to save legend description here probably based off of first pipe section number
                'Need to set warning flag s.t. user no longer can changed units of pressure from calibration units (psig or
                'pisa) to another unit

            Case formusageEnum.formusageGraphProfile
                ' Profile plots reset PlotType to 0 and always set the default legend, with no
                ' TempLegend check.
                GlobalDeclarations.FORMGraph.PlotType = 0
                SetDefaultLegendNew(TempLegend)

            Case formusageEnum.formusageTransientXTSData
                ' XTS data uses SetDefaultLegend rather than SetDefaultLegendNew.
                If TempLegend = False Then SetDefaultLegend(TempLegend)

            ' Slurry system curves do nothing at this step.
            Case formusageEnum.formusageGraphSlurrySystemCurve

            Case formusageEnum.formusageTransientWHForceData
                'Set defaults for force curves
                SetDefaultLegend(TempLegend)

            ' PFA data is plotted by its own routine, which receives TempLegend.
            Case formusageEnum.formusagePFA
                Call Show_PFAData(TempLegend)
            Case formusageEnum.formusageForceFrequencyData
                'Build up the instruction set here
                Dim myInstruction As AFTGraphFunctions.AFTGraphInstruction = BuildForcevsFrequencyGraphInstruction()
                ' Force vs. frequency graphs are described by an instruction object built first,
                ' then drawn from it.
                Show_ForceVsFrequencyData(myInstruction, TempLegend)
        End Select

        ' Flag is cleared after the dispatch, so it is only True while a system curve is being
        ' built.
        GlobalDeclarations.FORMGraph.RunningSolverForSystemCurve = False

        ' after everything else is done
        DirtyColors = False
        DirtyGraphTitle = False
        DirtyBottomTitle = False
        DirtyLeftTitle = False
        DirtyLegend = False
        DirtyYAxis = False

        ' Profile and gradeline graphs animate only in transient WH or XTS analyses with an
        ' animation option other than None; every other case turns animation off.
        Select Case mFormUsageType
            Case formusageEnum.formusageGraphProfile
                If ((FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or _
                    FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) And _
                    (Not (opt_ProfileAnimateNone.Checked))) Then
                    ' Output option animates from the output file, Solver option from the solver;
                    ' if neither is checked the type keeps its previous value.
                    If (Opt_ProfileAnimateOutput.Checked = True) Then
                        GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValAnimateOutfile
                    End If
                    If (Opt_ProfileAnimateSolver.Checked = True) Then
                        GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValAnimateSolver
                    End If
                    ' Initialize is assigned before Pause, so the graph form's AnimationMode
                    ' passes through initialization and ends paused, waiting for the user.
                    GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeInitialize
                    GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePause
                Else
                    ' Without animation, the X parameter is set to time.
                    GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeNotUsed
                    GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValTime
                End If
                ' Time units are read from the profile combo again after the animation setup.
                GlobalDeclarations.FORMGraph.AnimtaionTimeUnits = cmb_ProfileAnimationTimeUnits.RENVEVIAListSelectedNameText
            Case formusageEnum.formusageGraphGradeline
                If ((FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or _
                    FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) And _
                    (Not (OPT_GradelineAnimateNone.Checked))) Then
                    If (OPT_GradelineAnimateOutput.Checked = True) Then
                        GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValAnimateOutfile
                    End If
                    If (OPT_GradelineAnimateSolver.Checked = True) Then
                        GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValAnimateSolver
                    End If
                    GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeInitialize
                    GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePause
                Else
                    GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeNotUsed
                    GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValTime
                End If
                GlobalDeclarations.FORMGraph.AnimtaionTimeUnits = cmb_GradelineAnimationTimeUnits.RENVEVIAListSelectedNameText
            ' All other graph kinds have no animation and use the Max parameter type.
            Case Else
                GlobalDeclarations.FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeNotUsed
                GlobalDeclarations.FORMGraph.AnimationType = paramValEnum.paramValMax
        End Select

        ' Result is set to True before the warning below, so the warning never changes the return
        ' value.
        ApplyLegendToCurrentGraph = True

        ' After an XTS run or with GSC in use, system curve graphs get a warning that they reflect
        ' the first time step or the initial user values, with steps to plot final results.
        If (GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Or _
            (GlobalDeclarations.FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
            Select Case mFormUsageType
                Case formusageEnum.formusagePumpSystemCurve, formusageEnum.formusageGraphSystemCurve
                    Dim MsgText As String

                    If (GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) And _
                        (GlobalDeclarations.FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                        MsgText = "System curve and Pump vs. system curve generation after an XTS and/or GSC run will show the curves based on the very first time step"
                        MsgText = MsgText + " and initial user values, not the final XTS and/or GSC results."
                    ElseIf (GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                        MsgText = "System curve and Pump vs. system curve generation after an XTS run will show the curves at the very first time step."
                    ElseIf (GlobalDeclarations.FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                        MsgText = ("System Curve and Pump vs. System Curve generation after a GSC run will show the curves based on the initial user values, not the final GSC values.")
                    End If
                    MsgText = MsgText + vbCrLf + vbCrLf
                    MsgText = MsgText + "To show the curves based on the final results, do the following:"
                    MsgText = MsgText + vbCrLf
                    MsgText = MsgText + vbCrLf + "1. Change to the Output window"
                    MsgText = MsgText + vbCrLf + "2. Create a Disconnected Scenario from the Tools menu"
                    MsgText = MsgText + vbCrLf + "3. Load that scenario in Scenario Manager"
                    MsgText = MsgText + vbCrLf + "4. Generate the curve again"

                    ' Extra "Transfer Results to Initial" steps are offered only for a steady
                    ' analysis with GSC in use.
                    If (GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) And _
                        (GlobalDeclarations.FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                        MsgText = MsgText + vbCrLf + vbCrLf
                        MsgText = MsgText + "Alternatively, you can:"
                        MsgText = MsgText + vbCrLf
                        MsgText = MsgText + vbCrLf + "1. Use the 'Transfer Results to Initial' feature on the Edit menu to update the input values to the GSC results"
                        MsgText = MsgText + vbCrLf + "2. Rerun the model (you can turn off GSC)"
                        MsgText = MsgText + vbCrLf + "3. Generate the curve again"
                    End If

                    ' Warning is shown after the graph has already been built.
                    MsgBoxtoErrorMsg(MsgText, MsgBoxStyle.Exclamation, AFTAppName)

            End Select
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing for every input, so callers receive no slurry settings.
    ''' </summary>
    Private Function SetupSlurryInfo(ByVal SetGraphFormVariables As Boolean) As AFTGraphFunctions.SlurryInfo
        Return Nothing
    End Function

End Class
