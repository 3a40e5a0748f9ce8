' Builds the checklist grids used to pick which parameters appear as display text on workspace
' pipes or junctions. The load handler hides the control, sizes and styles it, and loads the grids
' with LoadFlag set, then clears the flag and shows the control again. Load_ParamGrids clears both
' grids and adds a commonly used group first, then one group per parameter set that Usage and the
' enabled modules allow. It then sizes the grids, collapses the header rows and fills the selected
' list. LoadParamGridGroupFromParamObject adds one header plus rows sorted by name, and each row's
' data holds "group|index" that points back to its source parameter.
Option Compare Text
Imports System.Text
Imports System.Reflection
Imports System.Management
Imports Microsoft.VisualBasic.FileIO

Partial Class WorkspaceLayers_DisplayText_Form
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so methods of this class can handle their clicks through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents BTN_MoveParameter_Up As System.Windows.Forms.Button
    Public WithEvents BTN_MoveParameter_Down As System.Windows.Forms.Button
    Public WithEvents BTN_ResetToOutputControl As System.Windows.Forms.Button

#Region "WorkspaceDisplay Form Events / Functions"

    ''' <summary>
    ''' Visible is cleared first and set again last, so the resizing, styling and grid filling are
    ''' not drawn piece by piece. LoadFlag stays True only while the icons and grids load.
    ''' </summary>
    Private Sub VisualOptionsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'VisualOptionsForm_Load is for form and program initialization and does not correspond to a form Activate Event.

        Call SetFonts(Me)
        Visible = False
        Dim tempx(4) As Integer

        ' The On Error Resume Next inside the If stays in force for the rest of the procedure when
        ' EXE_Mode is True. In the other mode, errors propagate to the caller.
        If EXE_Mode = True Then '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        On Error Resume Next
        End If
        Me.Size = New Point(755, 680)
        ' The localized word is wrapped in angle brackets, so the filter box shows a prompt such
        ' as "<Filter>" until the user types.
        txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter") & ">" 'Filter
        Call ArrangeForm()

        FORMVisual.UpdateLabelLocations()

        LoadFlag = True
        Call LoadGroupIcons()
        Call Load_ParamGrids()

        ' Falls back to the workspace font only when no font has been assigned yet.
        If VisualOutput.Font Is Nothing Then VisualOutput.Font = WorkspacePref.WkspFont

        m_SetToApp.Text = "Set To " & GetAppNameFromNumber(GetAppNumber) & " Default Parameters"
        RefreshCheckBox = True
        CheckedByUser = True 'just setting checked from Module section values to set controls on tabs to proper state. Will SET state of check boxes.
        ResetDBFlag = 0

        LoadFlag = False
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Nothing changes unless the user answers Yes. Both loops start at 1, so index 0 of PipeObj
    ''' and JctObj is never reset. Each label is flagged for its default location and then redrawn
    ''' at once.
    ''' </summary>
    Private Sub BTN_DefaultLocation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DefaultLocation.Click

        Dim msg As New StringBuilder

        msg.Append("All current text locations will be reset to ").Append(AFTAppName).AppendLine(" default values.") _
           .AppendLine("Do you want to continue?")

        If ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me) = DialogResult.Yes Then

            For i = 1 To MaxPipeIndex
                PipeObj(i).WSLabelDefaultLocation = True
                PipeObj(i).UpdateLabel(True)
            Next

            For i = 1 To MaxJctIndex
                JctObj(i).WSLabelDefaultLocation = True
                JctObj(i).UpdateJctLabel(True)
            Next

        End If

    End Sub

    Private Sub VisualOptionsForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Control takes precedence over Shift. ShiftPressed is set only when the key pressed is
        ' the Shift key itself, because that makes KeyData exactly the Shift modifier plus
        ' ShiftKey; Shift held with another key does not match. Neither flag is cleared in this
        ' handler.
        If (eventArgs.Control) Then
            CtrlPressed = True
        ElseIf eventArgs.KeyData = (Keys.Shift Or Keys.ShiftKey) Then
            ShiftPressed = True
        End If


    End Sub

    Private Sub VisualOptionsForm_Leave(sender As Object, e As EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' Method for forcing form styles.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ArrangeForm()
        CommonControls.SetFormStyles(Me, 0)

    End Sub

#End Region

#Region "Parameter Checklist Grid Control Sub's and Functions"
    ''' <summary>
    ''' LoadFlag is saved and restored rather than cleared. The load handler has already set it, and
    ''' it must still be True when control returns there.
    ''' </summary>
    Private Sub Load_ParamGrids()

        If EXE_Mode = True Then '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        On Error Resume Next
        End If

        Dim loadflagStore As Boolean = LoadFlag
        LoadFlag = True

        Call Initialize_GRD_Results(GRD_AvailableParameters)
        ' The row and column tracked under the mouse refer to the old grid contents, so they are
        ' reset once the grid is reinitialized.
        MouseRow_AvailableParams = 0
        MouseCol_AvailableParams = 0

        Call Initialize_GRD_Selections(GRD_SelectedParameters)

        Dim Phrase As String = "Compressor/Fan"
        Dim Phrase2 As String = "Tank"
        ' The commonly used group is added before any other, so it heads the list. The count
        ' argument is the highest array index read, here 5 for pipes and 3 for junctions.
        If Usage = FormUsage.Pipes Then
            Call LoadParamGridGroupFromParamObject("Commonly Used Pipe Parameters", OutputParamGroupEnum.paramGroupPipeSpecial, 5, PipeSpecialParams, False, True)
        Else
            Call LoadParamGridGroupFromParamObject("Commonly Used Junction Parameters", OutputParamGroupEnum.paramGroupJctSpecial, 3, JctSpecialParams, False, False)
        End If

        ' Both branches of this test load the same groups in the same order.
        If XTSEnabled Then
            If Usage = FormUsage.Pipes Then
                ' With ANSEnabled, the sizing group is followed directly by the pipe design
                ' requirements.
                Call LoadParamGridGroupFromParamObject("Pipe Parameters", OutputParamGroupEnum.paramGroupPipe, 198, PipeOutputParams, False, True)
                If IsHeatTransferModeled() Then Call LoadParamGridGroupFromParamObject("Pipe Heat Transfer Parameters", OutputParamGroupEnum.paramGroupPipeHT, 30, PipeHTOutputParams, False, True)
                If SSLEnabled Then Call LoadParamGridGroupFromParamObject("Pipe Slurry Parameters", OutputParamGroupEnum.paramGroupSlurry, 90, SlurryOutputParams, False, True)
                If ANSEnabled Then Call LoadParamGridGroupFromParamObject("Pipe Sizing Parameters", OutputParamGroupEnum.paramGroupPipeSizing, 19, PipeOptOutputParams, False, True)
                If ANSEnabled Then Call LoadPipeDesignRequirementsIntoParamGrid()
            Else
                ' On the junction side, design requirements follow the junction, compressor/fan
                ' and valve groups. No design requirements follow the heat exchanger or tank
                ' groups.
                Call LoadParamGridGroupFromParamObject("Junction Parameters", OutputParamGroupEnum.paramGroupJct, 70, JctOutputParams, False, False)
                If ANSEnabled Then Call LoadJunctionDesignRequirementsIntoParamGrid(Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts)
                Call LoadParamGridGroupFromParamObject(Phrase & " Summary Parameters", OutputParamGroupEnum.paramGroupPmpSmry, 55, PumpSumOutputParams, False, False)
                If ANSEnabled Then Call LoadJunctionDesignRequirementsIntoParamGrid(Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps)
                Call LoadParamGridGroupFromParamObject("Valve Summary Parameters", OutputParamGroupEnum.paramGroupValveSmry, 31, ValveSumOutputParams, False, False)
                If ANSEnabled Then Call LoadJunctionDesignRequirementsIntoParamGrid(Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves)
                Call LoadParamGridGroupFromParamObject("Heat Exchanger Summary Parameters", OutputParamGroupEnum.paramGroupHexSmry, 25, HexSumOutputParams, False, False)
                Call LoadParamGridGroupFromParamObject(Phrase2 & " Summary Parameters", OutputParamGroupEnum.paramGroupTankSmry, 16, TankSumOutputParams, False, False)

            End If
        Else
            If Usage = FormUsage.Pipes Then
                Call LoadParamGridGroupFromParamObject("Pipe Parameters", OutputParamGroupEnum.paramGroupPipe, 198, PipeOutputParams, False, True)
                If IsHeatTransferModeled() Then Call LoadParamGridGroupFromParamObject("Pipe Heat Transfer Parameters", OutputParamGroupEnum.paramGroupPipeHT, 30, PipeHTOutputParams, False, True)
                If SSLEnabled Then Call LoadParamGridGroupFromParamObject("Pipe Slurry Parameters", OutputParamGroupEnum.paramGroupSlurry, 90, SlurryOutputParams, False, True)
                If ANSEnabled Then Call LoadParamGridGroupFromParamObject("Pipe Sizing Parameters", OutputParamGroupEnum.paramGroupPipeSizing, 19, PipeOptOutputParams, False, True)
                If ANSEnabled Then Call LoadPipeDesignRequirementsIntoParamGrid()
            Else
                Call LoadParamGridGroupFromParamObject("Junction Parameters", OutputParamGroupEnum.paramGroupJct, 70, JctOutputParams, False, False)
                If ANSEnabled Then Call LoadJunctionDesignRequirementsIntoParamGrid(Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts)
                Call LoadParamGridGroupFromParamObject(Phrase & " Summary Parameters", OutputParamGroupEnum.paramGroupPmpSmry, 55, PumpSumOutputParams, False, False)
                If ANSEnabled Then Call LoadJunctionDesignRequirementsIntoParamGrid(Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps)
                Call LoadParamGridGroupFromParamObject("Valve Summary Parameters", OutputParamGroupEnum.paramGroupValveSmry, 31, ValveSumOutputParams, False, False)
                If ANSEnabled Then Call LoadJunctionDesignRequirementsIntoParamGrid(Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves)
                Call LoadParamGridGroupFromParamObject("Heat Exchanger Summary Parameters", OutputParamGroupEnum.paramGroupHexSmry, 25, HexSumOutputParams, False, False)
                Call LoadParamGridGroupFromParamObject(Phrase2 & " Summary Parameters", OutputParamGroupEnum.paramGroupTankSmry, 16, TankSumOutputParams, False, False)
            End If

        End If

        CommonControls.SizeGridGeneric(GRD_AvailableParameters, 10, 0, False, False)
        GRD_AvailableParameters.ColWidth(0) = 55

        CommonControls.SizeGridGeneric(GRD_SelectedParameters, 10, 0, False, False)
        GRD_SelectedParameters.ColWidth(0) = 24

        ' Column 2 holds each row's display unit text and its unit type as cell data, but it is
        ' kept out of view.
        GRD_AvailableParameters.ColHidden(2) = True

        ' A row whose data contains no "|" splits into a single element and is collapsed.
        ' Parameter rows added below always carry "group|index", so only other rows, such as group
        ' headers, collapse.
        For i = 0 To GRD_AvailableParameters.Rows - 1
            Dim strSplit() As String = GRD_AvailableParameters.RowData(i).ToString.Split("|")
            If strSplit.Length = 1 Then GRD_AvailableParameters.IsCollapsed(i) = True
        Next

        ' The selected list is loaded only after every available group exists.
        Call LoadSelectedParameters()

        LoadFlag = loadflagStore
    End Sub

    Private Sub LoadParamGridGroupFromParamObject(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, _
    ByVal NumParams As Integer, ByVal ParamGroup() As OutputParameter, ByVal isInputParam As Boolean, ByVal isPipe As Boolean)

        ' A group is skipped entirely when the model has no objects of its type.
        If GetNumObjType(GroupEnum) = 0 Then Exit Sub

        ' With NumParams of 0, no header is added, but the group is still recorded as available at
        ' the end.
        If NumParams > 0 Then
            Call AddCheckBoxGridHeaderSection(GRD_AvailableParameters, GroupName, 0, 0, True, True)
        End If

        ' Both lists share the same keys, so the rows come out in name order and each row's unit
        ' type is looked up by its key.
        Dim sortedAvailableList As New SortedList(Of String, String)
        Dim sortedUnitList As New SortedList(Of String, Integer)
        Dim duplicateparameterList As New List(Of String)
        Dim duplicateParams As String = ""

        ' Parameters are read from index 1 through NumParams, so ParamGroup(0) is never used, and
        ' the array needs at least NumParams + 1 elements.
        For i As Integer = 1 To NumParams
            Dim OutputParam As OutputParameter = ParamGroup(i)

            ' A negative DisplayStatus keeps a parameter out of the list. When isInputParam is
            ' True, only parameters with InputType pass.
            If Not (OutputParam.DisplayStatus < 0) And (isInputParam = False OrElse OutputParam.InputType) Then

                ' Name parameters never appear in this list.
                If IsNameParam(GroupEnum, i) Then
                    Continue For
                End If
                If sortedAvailableList.ContainsKey(OutputParam.OutputCtrlName) Then
                    ' A parameter with an already used control name gets a key with trailing
                    ' spaces until it is unique, so SortedList.Add does not throw on the duplicate
                    ' and all rows still appear. The pair is also logged below.
                    Dim dupKey As String = OutputParam.OutputCtrlName & " "
                    ' For example, a second "Velocity" gets the key "Velocity " and a third gets
                    ' "Velocity  " (two spaces).
                    Do While sortedAvailableList.ContainsKey(dupKey)
                        dupKey &= " "
                    Loop
                    ' The value is the group enum's number and the array index, for example "12|7"
                    ' for parameter 7 of a group whose value is 12.
                    sortedAvailableList.Add(dupKey, GroupEnum & "|" & i.ToString)
                    ' Each log entry adds the original name before the group and index, as
                    ' "name|group|index".
                    duplicateparameterList.Add(OutputParam.OutputCtrlName & "|" & GroupEnum & "|" & i.ToString)
                    sortedUnitList.Add(dupKey, OutputParam.UnitType)
                Else
                    sortedAvailableList.Add(OutputParam.OutputCtrlName, GroupEnum & "|" & i.ToString)
                    sortedUnitList.Add(OutputParam.OutputCtrlName, OutputParam.UnitType)
                End If

            End If


            OutputParam = Nothing
        Next

        ' All duplicates from this group are joined into one message, so at most one log entry is
        ' written per call.
        For Each item As String In duplicateparameterList
            duplicateParams = duplicateParams & item & vbCrLf
        Next
        If duplicateparameterList.Count > 0 Then
            WriteLog(New System.Exception("Display Text Duplicate Parameters: " & duplicateParams))
        End If

        For Each keyValues As KeyValuePair(Of String, String) In sortedAvailableList

            ' The key becomes the row text, so a duplicate's trailing spaces are part of what is
            ' shown.
            Call AddCheckBoxGridRow(GRD_AvailableParameters, keyValues.Key, 0, 0, 0, "", True, keyValues.Value)
            With GRD_AvailableParameters
                Dim unittype As Integer = sortedUnitList.Item(keyValues.Key)
                ' A unit type of -1 leaves the unit text blank, but -1 is still stored as the cell
                ' data on the next line.
                If unittype > -1 Then
                    .TextMatrix(.Rows - 1, 2) = GetCustomDisplayUnit(unittype, ParameterData.PreferredUnits(unittype))
                End If
                .Cell(CellPropertySettings.flexcpData, .Rows - 1, 2) = unittype
                ' Every new row starts unchecked. Checking is applied later from the selected
                ' parameters.
                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CheckEnum.None
            End With

        Next

        ' The last row added belongs to this group, so its header row is found from it and starts
        ' unchecked. With no parameter row listed there is no child row to search from.
        If sortedAvailableList.Count > 0 Then GRD_AvailableParameters.Cell(CellPropertySettings.flexcpChecked, GetGroupHeaderRowFromChildRow(GRD_AvailableParameters, GRD_AvailableParameters.Rows - 1), 0) = [CheckEnum].None

        ' The group is recorded even when all of its parameters were filtered out.
        ParamGroupAvailable.Add(GroupEnum)

    End Sub

    ''' <summary>
    ''' Will be used in a future release when the transient parameter list is further developed.
    ''' </summary>
    ''' <param name="GroupName"></param>
    ''' <param name="GroupEnum"></param>
    ''' <param name="NumParams"></param>
    ''' <param name="ParamGroup"></param>
    ''' <param name="isPipe"></param>
    ''' <remarks></remarks>
    Private Sub LoadParamGridGroupFromParamObjectTransient(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal ParamGroup() As OutputParameter, ByVal isPipe As Boolean)

        If GetNumObjType(GroupEnum) = 0 Then Exit Sub 'Otherwise a group will be aded to visual options even if there are no entries


    End Sub


#End Region


End Class
