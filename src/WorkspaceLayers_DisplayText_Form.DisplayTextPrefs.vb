' Fills the selected-parameters grid of the display text panel from one of several sources: the
' user's saved label preferences, fixed built-in sets, or the parameter order held in the output
' control data. Every loader clears the grid down to one row first, then adds each
' ParameterCombination through LoadParameterIntoGrid, so the grid order is the order of loading.
' The shared Usage value decides whether the pipe or the junction variant of each source is used.
' The output-control reset also rewrites the combinations stored for the focused layer and pushes
' them to that layer, after the user confirms.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class WorkspaceLayers_DisplayText_Form
    Inherits UserControl

    ''' <summary>
    ''' Chooses which parameter set every handler here works on: pipe parameters or junction
    ''' parameters.
    ''' </summary>
    Friend Enum FormUsage
        Pipes
        Jcts
    End Enum

    ''' <summary>
    ''' Rebuilds the grid from WorkspaceLabelsPref, keeping only the parameter groups accepted for
    ''' the current application number.
    ''' </summary>
    Private Sub BTN_LoadDisplayTextPrefs_Click(sender As Object, e As EventArgs) Handles BTN_LoadDisplayTextPrefs.Click
        ' load display text preferences for all modules
        Dim PGrp As New Dictionary(Of OutputParamGroupEnum, List(Of Tuple(Of Integer, String)))

        ' Removes rows until exactly one is left, so loaded parameters are appended after it
        ' rather than after old selections.
        Do Until GRD_SelectedParameters.Rows = 1
            GRD_SelectedParameters.RemoveItem()
        Loop

        If Usage = FormUsage.Pipes Then
            PGrp = WorkspaceLabelsPref.PipeParameters
        Else
            PGrp = WorkspaceLabelsPref.JctParameters
        End If

        ' Groups are visited in dictionary order; a group that
        ' CheckModulesForUserDefaultParamGroup rejects adds nothing, so the grid can end up
        ' holding only the kept row.
        For Each SelectedPGRP In PGrp
            Dim ParamGroup As OutputParamGroupEnum = SelectedPGRP.Key
            Dim UseGrp As Boolean = CheckModulesForUserDefaultParamGroup(ParamGroup, CType(GetAppNumber(""), appNumbers))
            If UseGrp Then
                ' Each tuple is (parameter ID, unit text), added in list order.
                For Each SelectedParam In SelectedPGRP.Value
                    Dim ParamID As Integer = SelectedParam.Item1
                    Dim Unit As String = SelectedParam.Item2
                    LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(ParamGroup, ParamID, Unit))
                Next
            End If
        Next

        ' Runs after all rows are in place, so highlighting, change notification and sizing see
        ' the final grid.
        SetSelectedRowsHighlight()
        SelectedParametersChanged()
        SizeGridGeneric(GRD_SelectedParameters, 10, 0, False, False)
        ' Set after SizeGridGeneric so this fixed width replaces whatever width the sizing routine
        ' chose for column 0.
        GRD_SelectedParameters.ColWidth(0) = 24
    End Sub

    ''' <summary>
    ''' Loads a fixed set of "special" parameters with unit "None": IDs 1, 2 and 5 for pipes, or 1,
    ''' 2 and 3 for junctions.
    ''' </summary>
    Private Sub BTN_DisplayTextRENVEVIADefaults_Click(sender As Object, e As EventArgs)
        Do Until GRD_SelectedParameters.Rows = 1
            GRD_SelectedParameters.RemoveItem()
        Loop

        ' load default display text preferences for all modules
        If Usage = FormUsage.Pipes Then
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 1, "None"))
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 2, "None"))
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 5, "None"))
        Else
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 1, "None"))
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 2, "None"))
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 3, "None"))
        End If

        SetSelectedRowsHighlight()
        SelectedParametersChanged()
        SizeGridGeneric(GRD_SelectedParameters, 10, 0, False, False)
        GRD_SelectedParameters.ColWidth(0) = 24
    End Sub

    Private Sub btn_Defaults_Click(sender As Object, e As EventArgs) Handles btn_Defaults.Click
        ' Opens the split-button menu directly under the button: X is taken from the button's
        ' top-left corner in screen coordinates, Y from its bottom edge.
        Me.btn_Defaults.SplitMenuStrip.Show(New Point(Me.btn_Defaults.PointToScreen(New Point(0, 0)).X, Me.btn_Defaults.PointToScreen(New Point(0, Me.btn_Defaults.Height)).Y))
    End Sub

    ''' <summary>
    ''' Sends the save to the INI writer that matches Usage; the grid itself is not changed here.
    ''' </summary>
    Private Sub m_SaveAsUser_Click(sender As Object, e As EventArgs) Handles m_SaveAsUser.Click
        If Usage = FormUsage.Pipes Then
            Write_INI_DisplayTextPipeDefaults()
        Else
            Write_INI_DisplayTextJctDefaults()
        End If

    End Sub

    ''' <summary>
    ''' Same rebuild as the load-preferences button: only groups accepted for the current
    ''' application number are loaded, in stored order.
    ''' </summary>
    Private Sub m_SetToUser_Click(sender As Object, e As EventArgs) Handles m_SetToUser.Click
        Dim PGrp As New Dictionary(Of OutputParamGroupEnum, List(Of Tuple(Of Integer, String)))

        Do Until GRD_SelectedParameters.Rows = 1
            GRD_SelectedParameters.RemoveItem()
        Loop

        If Usage = FormUsage.Pipes Then
            PGrp = WorkspaceLabelsPref.PipeParameters
        Else
            PGrp = WorkspaceLabelsPref.JctParameters
        End If

        For Each SelectedPGRP In PGrp
            Dim ParamGroup As OutputParamGroupEnum = SelectedPGRP.Key
            Dim UseGrp As Boolean = CheckModulesForUserDefaultParamGroup(ParamGroup, CType(GetAppNumber(""), appNumbers))
            If UseGrp Then
                For Each SelectedParam In SelectedPGRP.Value
                    Dim ParamID As Integer = SelectedParam.Item1
                    Dim Unit As String = SelectedParam.Item2
                    LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(ParamGroup, ParamID, Unit))
                Next
            End If
        Next

        SetSelectedRowsHighlight()
        SelectedParametersChanged()
        SizeGridGeneric(GRD_SelectedParameters, 10, 0, False, False)
        GRD_SelectedParameters.ColWidth(0) = 24

    End Sub

    ''' <summary>
    ''' Application defaults use fixed special IDs 2 and 5 for pipes, or 2 and 3 for junctions, each
    ''' with unit "None".
    ''' </summary>
    Private Sub m_SetToApp_Click(sender As Object, e As EventArgs) Handles m_SetToApp.Click
        Do Until GRD_SelectedParameters.Rows = 1
            GRD_SelectedParameters.RemoveItem()
        Loop


        If Usage = FormUsage.Pipes Then
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 2, "None"))
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 5, "None"))
        Else
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 2, "None"))
            LoadParameterIntoGrid(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 3, "None"))
        End If


        ' Same finishing steps as the other loaders: highlight, notify, then size with column 0
        ' fixed at 24.
        SetSelectedRowsHighlight()
        SelectedParametersChanged()
        SizeGridGeneric(GRD_SelectedParameters, 10, 0, False, False)
        GRD_SelectedParameters.ColWidth(0) = 24

    End Sub

    Private Sub BTN_ResetToOutputControl_Click(sender As Object, e As EventArgs) Handles BTN_ResetToOutputControl.Click
        Dim ParameterCombination As Workspace_Layers_Module.ParameterCombination
        ' Read before the prompt, so it needs a focused tree node whose Tag is a LayerRow even if
        ' the user then cancels.
        Dim LayerID As Integer = CType(FORMMDI.WorkspaceLayers.TreeList_Layer.FocusedNode.Tag, Workspace_Layers_DS.LayerRow).LayerID
        Select Case Usage
            Case FormUsage.Pipes

                ' Button2 (No) is the default choice; any answer other than Yes leaves both the
                ' grid and the stored layer spec unchanged.
                Dim Response As DialogResult = ShowMessage("Are you sure you want to reset Pipe Parameters to Output Control? This cannot be undone.", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
                If Response <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
                Do Until GRD_SelectedParameters.Rows = 1
                    GRD_SelectedParameters.RemoveItem()
                Loop
                ' The stored list is cleared and then refilled in the same loop that fills the
                ' grid, so both end up in the same order.
                DisplayTextSpecByLayer(LayerID).PipeParameterCombinations.Clear()
                ' Display order arrays are read from index 1 up to the used count; a count of zero
                ' leaves the layer with no pipe parameters.
                For index As Integer = 1 To OutputData.NumPipeParamsUsed
                    ParameterCombination = New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipe, OutputData.DisplayOrderPipe(index).ParamID, OutputData.DisplayOrderPipe(index).OutputDisplayUnits)
                    DisplayTextSpecByLayer(LayerID).PipeParameterCombinations.Add(ParameterCombination)
                    LoadParameterIntoGrid(ParameterCombination)
                Next
                SetSelectedRowsHighlight()
                ' Unlike the other loaders, this path does not call SelectedParametersChanged or
                ' resize the grid; it pushes the current selection to the layer instead.
                LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, LayerID, False, False)

            Case FormUsage.Jcts
                Dim Response As DialogResult = ShowMessage("Are you sure you want to reset Junction Parameters to Output Control? This cannot be undone.", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
                If Response <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
                Do Until GRD_SelectedParameters.Rows = 1
                    GRD_SelectedParameters.RemoveItem()
                Loop
                DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Clear()
                ' The junction list is built by appending junction parameters, then pump, valve,
                ' heat exchanger and tank summary groups in that order. For example, 3 junction
                ' and 2 pump summary parameters give 5 entries, the first three tagged
                ' paramGroupJct.
                For index As Integer = 1 To OutputData.NumJctParamsUsed
                    ParameterCombination = New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJct, OutputData.DisplayOrderJct(index).ParamID, OutputData.DisplayOrderJct(index).OutputDisplayUnits)
                    DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Add(ParameterCombination)
                    LoadParameterIntoGrid(ParameterCombination)
                Next
                ' Each summary group keeps its own group enum, so entries from different groups
                ' can share a parameter ID and still be told apart.
                For index As Integer = 1 To OutputData.NumPumpSumParamsUsed
                    ParameterCombination = New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPmpSmry, OutputData.DisplayOrderPumpSum(index).ParamID, OutputData.DisplayOrderPumpSum(index).OutputDisplayUnits)
                    DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Add(ParameterCombination)
                    LoadParameterIntoGrid(ParameterCombination)
                Next
                For index As Integer = 1 To OutputData.NumValveSumParamsUsed
                    ParameterCombination = New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupValveSmry, OutputData.DisplayOrderValveSum(index).ParamID, OutputData.DisplayOrderValveSum(index).OutputDisplayUnits)
                    DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Add(ParameterCombination)
                    LoadParameterIntoGrid(ParameterCombination)
                Next
                For index As Integer = 1 To OutputData.NumHexSumParamsUsed
                    ParameterCombination = New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupHexSmry, OutputData.DisplayOrderHexSum(index).ParamID, OutputData.DisplayOrderHexSum(index).OutputDisplayUnits)
                    DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Add(ParameterCombination)
                    LoadParameterIntoGrid(ParameterCombination)
                Next
                For index As Integer = 1 To OutputData.NumTankSumParamsUsed
                    ParameterCombination = New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupTankSmry, OutputData.DisplayOrderTankSum(index).ParamID, OutputData.DisplayOrderTankSum(index).OutputDisplayUnits)
                    DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Add(ParameterCombination)
                    LoadParameterIntoGrid(ParameterCombination)
                Next
                SetSelectedRowsHighlight()
                ' Runs only after every group has been appended, so the layer receives the full
                ' combined junction list at once.
                LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, LayerID, False, False)
        End Select

    End Sub
End Class
