' Handles the side of the design alert form that lists pipes, junctions and component objects and
' moves alert sets between the form and files. FillObjList and ShowDAFromOutputWindow fill
' LST_ShowPipesJcts while LoadFlag is raised, and UpdateObjTotalLabel and
' UpdateControlsOnSelection then write the selected-count label. ShowDAFromOutputWindow builds a
' fresh FormDesignAlertSet holding one parameter, and AddNewDAFromOutput must run after it because
' it overwrites that parameter 1 before copying the set into DesignAlertMgr. The move, save, load
' and rename handlers keep CurrentDASetIndex, DesignAlertMgr and the Tree_ExistingDAs nodes in
' step. Option Compare Text makes every string "=" comparison here case-insensitive.
Option Compare Text

Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Friend Class DesignAlertMgr_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the label from the object type of the set being edited. The total passed for each type
    ''' is the count of that category, so the label relates the selected items to the number
    ''' available.
    ''' </summary>
    Private Sub UpdateObjTotalLabel()

        ' An empty list blanks the label. With no FormDesignAlertSet the label keeps its previous
        ' text.
        If LST_ShowPipesJcts.Items.Count = 0 Then
            LBL_PipeCount.Text = ""
        ElseIf FormDesignAlertSet IsNot Nothing Then
            Select Case FormDesignAlertSet.DASetObjType
                Case objtypesEnum.objtypePipe
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, MaxPipeIndex)
                Case objtypesEnum.objtypeJct
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, MaxJctIndex)
                ' Each component summary uses the same type index that FillObjList loads for that
                ' category. For valves, only the count for index 8 is used as the total, even
                ' though the list also holds types 9, 10, 21 and 27.
                Case objtypesEnum.objtypePumpSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(17))
                Case objtypesEnum.objtypeValveSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(8))
                Case objtypesEnum.objtypeHexSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(15))
                Case objtypesEnum.objtypeTankSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(2))
                ' The cost report type and value 25 leave the label unchanged.
                Case objtypesEnum.objtypeCostReport
                Case 25
            End Select
        End If

    End Sub

    ''' <summary>
    ''' LoadFlag stays True for the whole fill, so UpdateControlsOnSelection neither writes object
    ''' tags nor sets DirtyFlag while items are added. ListObjType records which category the list
    ''' now holds.
    ''' </summary>
    Private Sub FillObjList(ByVal LocalObjType As objtypesEnum)

        LoadFlag = True

        Select Case LocalObjType
            Case objtypesEnum.objtypePipe
                ListObjType = objtypesEnum.objtypePipe

                LoadPipesIntoList(LST_ShowPipesJcts, False)
                FRA_ShowPipes.Text = "Pipes in Design Alert"

            Case objtypesEnum.objtypeJct
                ListObjType = objtypesEnum.objtypeJct

                ' The junction list uses type index 0. Every call here passes False as the third
                ' argument and True in the seventh position.
                LoadJctsIntoList(LST_ShowPipesJcts, 0, False, , , , True)
                FRA_ShowPipes.Text = "Junctions in Design Alert"

            Case objtypesEnum.objtypePumpSummary
                ListObjType = objtypesEnum.objtypePumpSummary

                LoadJctsIntoList(LST_ShowPipesJcts, 17, False, , , , True)
                FRA_ShowPipes.Text = "Compressors/Fans in Design Alert"

            Case objtypesEnum.objtypeValveSummary
                ListObjType = objtypesEnum.objtypeValveSummary

                ' Valves come from five type indices appended into one list. Only the first call
                ' passes True in the seventh position, and all five pass True in the eighth.
                LoadJctsIntoList(LST_ShowPipesJcts, 8, False, , , , True, True)
                LoadJctsIntoList(LST_ShowPipesJcts, 9, False, , , , , True)
                LoadJctsIntoList(LST_ShowPipesJcts, 10, False, , , , , True)
                LoadJctsIntoList(LST_ShowPipesJcts, 21, False, , , , , True)
                LoadJctsIntoList(LST_ShowPipesJcts, 27, False, , , , , True)
                FRA_ShowPipes.Text = "Valves in Design Alert"

            Case objtypesEnum.objtypeHexSummary
                ListObjType = objtypesEnum.objtypeHexSummary

                LoadJctsIntoList(LST_ShowPipesJcts, 15, False, , , , True)
                FRA_ShowPipes.Text = "Heat Exchangers in Design Alert"

            Case objtypesEnum.objtypeTankSummary
                ListObjType = objtypesEnum.objtypeTankSummary

                LoadJctsIntoList(LST_ShowPipesJcts, 2, False, , , , True)
                FRA_ShowPipes.Text = "Reservoirs in Design Alert"

            ' The cost report type and value 25 load nothing, so the list and frame caption stay
            ' as they were.
            Case objtypesEnum.objtypeCostReport
            Case 25
        End Select

        LoadFlag = False

    End Sub

    ''' <summary>
    ''' Runs after the list selection changes. ListIndex is passed through to UpdateDAObjectTags,
    ''' and the default -1 is forwarded unchanged.
    ''' </summary>
    Private Sub UpdateControlsOnSelection(Optional ByVal ListIndex As Integer = -1)

        ' Tags are written back only for a real selected set (index above 0), never during a
        ' programmatic load and never while a search is being typed. This keeps the stored object
        ' list from following temporary list states.
        If Not LoadFlag And CurrentDASetIndex > 0 And Not SearchTypedFlag Then UpdateDAObjectTags(ListIndex)

        ' With a set selected, or in the output-window mode where CurrentDASetIndex is 0, the
        ' count follows FormDesignAlertSet's type. Otherwise it follows the type chosen in
        ' CMB_DAObjectType.
        If CurrentDASetIndex > 0 Then
            'update the pipe label
            UpdateObjTotalLabel()
        ElseIf FormUsage = DAFormUsageEnum.formusageFromOutputWindow Then
            'DA Creator from output is on
            UpdateObjTotalLabel()
        Else
            ' Same mapping of type to total as UpdateObjTotalLabel, but keyed on the combo's
            ' selected value.
            Select Case CMB_DAObjectType.RENVEVIAListSelectedValue()
                Case objtypesEnum.objtypePipe
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, MaxPipeIndex)
                Case objtypesEnum.objtypeJct
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, MaxJctIndex)
                Case objtypesEnum.objtypePumpSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(17))
                Case objtypesEnum.objtypeValveSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(8))
                Case objtypesEnum.objtypeHexSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(15))
                Case objtypesEnum.objtypeTankSummary
                    LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipesJcts, NumberOfComponentTypes(2))
                Case objtypesEnum.objtypeCostReport
                Case 25
            End Select

        End If

        ' Only a selection made by the user marks the form as having unsaved changes.
        If Not LoadFlag Then DirtyFlag = True

    End Sub

    ''' <summary>
    ''' Turns the form into a compact creator for a single alert. ObjList supplies the objects to
    ''' preselect and NumObjs how many of its entries to use. The parameter value and units become
    ''' the defaults in the output controls.
    ''' </summary>
    Friend Sub ShowDAFromOutputWindow(ByVal LocalObjType As Integer, ByVal DAParamID As Integer, ByVal DisplayText As String, ByVal ParamValue As Single, ByVal ParamUnits As String, ByVal ParamUnitFamily As Integer, ByVal ObjList() As Integer, ByVal NumObjs As Integer)

        'this sub is called from the output window - and triggers creation of a DA based on the parameter passed.

        FRM_NewDesignAlert.Visible = True
        LBL_OutputParamName.Text = "Parameter Type:         " + DisplayText
        ' Index 0 of the range combo is read back as Max in AddNewDAFromOutput.
        CMB_OutputParamRange.SelectedIndex = 0
        TXT_OutputValue.Text = ParamValue.ToString()

        ' A unit family of -1 or less means the parameter has no units. The combo is hidden, so
        ' its text is empty later and AddNewDAFromOutput stores "None".
        If ParamUnitFamily > -1 Then
            LoadUnitsInCombo(CMB_OutputUnits, ParamUnitFamily)
            Change_ComboBox_ListIndex(CMB_OutputUnits, ParamUnits)
        Else
            CMB_OutputUnits.Visible = False
        End If

        ' Hides the controls for browsing, creating, deleting, editing and file transfer, leaving
        ' only the new-alert frame and the object list.
        FRM_ExistingDAs.Visible = False
        BTN_CreateDesignAlert.Visible = False
        BTN_DeleteDesignAlert.Visible = False
        FRM_EditDA.Visible = False
        BTN_SaveAlertsToFile.Visible = False
        BTN_LoadAlertsFromFile.Visible = False

        Search_LSTShowPipesJcts.Enabled = True
        LST_ShowPipesJcts.Enabled = True

        ' Fixes the form at the computed size. MinimumSize equals the size and the border is a
        ' fixed dialog, so the user cannot resize it.
        Me.Width = FRA_ShowPipes.Left + FRA_ShowPipes.Width + 10
        Me.Height = 330
        Me.MinimumSize = Me.Size
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog

        FRA_ShowPipes.Height = FRM_NewDesignAlert.Height + 130
        LST_ShowPipesJcts.Height = 140

        FRM_NewDesignAlert.Location = New Point(15, 13)
        FRA_ShowPipes.Left = FRM_NewDesignAlert.Left + FRM_NewDesignAlert.Width + 10
        ' Raised before the list is filled and the items are selected, so those changes do not go
        ' through tag updates or mark the form dirty.
        LoadFlag = True

        ' Index 0 means no stored set is being edited. The work happens on a new DesignAlertGroup
        ' that exists only on the form until AddNewDAFromOutput copies it into the manager.
        CurrentDASetIndex = 0
        FormDesignAlertSet = New DesignAlertGroup

        Select Case LocalObjType
            Case objtypesEnum.objtypePipe
                LoadPipesIntoList(LST_ShowPipesJcts, False)
                FRA_ShowPipes.Text = "Pipes in Design Alert"

            Case objtypesEnum.objtypeJct
                LoadJctsIntoList(LST_ShowPipesJcts, 0, False, , , , True)
                FRA_ShowPipes.Text = "Junctions in Design Alert"

            Case objtypesEnum.objtypePumpSummary
                LoadJctsIntoList(LST_ShowPipesJcts, 17, False, , , , True)
                FRA_ShowPipes.Text = "Pumps in Design Alert"

            Case objtypesEnum.objtypeValveSummary
                LoadJctsIntoList(LST_ShowPipesJcts, 8, False, , , , True, True)
                LoadJctsIntoList(LST_ShowPipesJcts, 9, False, , , , , True)
                LoadJctsIntoList(LST_ShowPipesJcts, 10, False, , , , , True)
                LoadJctsIntoList(LST_ShowPipesJcts, 21, False, , , , , True)
                LoadJctsIntoList(LST_ShowPipesJcts, 27, False, , , , , True)
                FRA_ShowPipes.Text = "Valves in Design Alert"

            Case objtypesEnum.objtypeHexSummary
                LoadJctsIntoList(LST_ShowPipesJcts, 15, False, , , , True)
                FRA_ShowPipes.Text = "Heat Exchangers in Design Alert"

            Case objtypesEnum.objtypeTankSummary
                LoadJctsIntoList(LST_ShowPipesJcts, 2, False, , , , True)
                FRA_ShowPipes.Text = "Reservoirs in Design Alert"

            Case objtypesEnum.objtypeCostReport
            Case 25
        End Select

        'load in the parameter 

        FormDesignAlertSet.DASetObjType = LocalObjType

        ' The parameter is added at slot 1, which AddNewDAFromOutput later reads and overwrites.
        FormDesignAlertSet.AddDAParameter(DAParamID, 1, ParamValue, ParamUnits)

        ' Preselects the objects passed by the output window, using the first NumObjs entries of
        ' ObjList.
        SelectItemsInListFromArray(LST_ShowPipesJcts, ObjList, NumObjs)

        ' Runs while CurrentDASetIndex is 0, so the count uses FormDesignAlertSet.DASetObjType,
        ' which was set just above.
        UpdateObjTotalLabel()
        LoadFlag = False

        ' Set last so later selection changes take the output-window branch of
        ' UpdateControlsOnSelection.
        FormUsage = DAFormUsageEnum.formusageFromOutputWindow
        TXT_OutputDAName.Focus()

    End Sub

    Private Function AddNewDAFromOutput() As Boolean

        'this function checks to see if everything is OK to create a new Alert,
        'by verifying it is not a duplicate name, etc., and then creates it.  It returns true if NOT ok to proceed
        Dim DAName As String
        ' Working values for the single parameter and the new set's action type.
        Dim tempValue As Single
        Dim tempMinMax As MaxMinEnum
        Dim tempUnit As String
        Dim tempAct As DesignAlertGroup.actiontypeEnum
        Dim NewDAIndex As Integer

        ' A blank or whitespace-only name is rejected before any lookup.
        If String.IsNullOrWhiteSpace(TXT_OutputDAName.Text) Then
            ShowMessage("Please enter a name for the Design Alert.", , MsgErrType.MsgError, Me)
            TXT_OutputDAName.Focus()
            Return True
        End If

        'check if the name is already used
        'make a copy of the name, trimmed of spaces
        DAName = TXT_OutputDAName.Text.Trim

        ' A set created here always uses the all-AND action type.
        tempAct = DesignAlertGroup.actiontypeEnum.actiontypeAll_AND
        ' Per the comments below, a result above 0 means the name is already in use. The lookup
        ' uses the trimmed name.
        NewDAIndex = DesignAlertMgr.GetDAIndexFromName(DAName)

        'if NewDAIndex > 0 then at least one alert by this name already exists.  Tell the user to enter a new
        'name, and set the focus to Alert Name text box.  Return True so the calling procedure knows NOT to proceed.
        'if NewDAIndex=0 then no alerts by this name exist.  OK to create a new one, return back to the calling
        'procedure by setting the function value to False.
        If NewDAIndex > 0 Then
            ShowMessage("That name is already used for a Design Alert. Please enter a new name.", , MsgErrType.MsgError, Me)
            TXT_OutputDAName.Focus()
            Return True
        End If

        'if we get to here then all checks passed, OK to create the new alert.

        tempValue = CSingle(TXT_OutputValue.Text)
        ' A hidden or empty units combo is stored as the literal "None".
        tempUnit = CMB_OutputUnits.Text.Trim
        If tempUnit.Length = 0 Then tempUnit = "None"

        ' Range index 0 maps to MaxFlag and any other index to MinFlag.
        If CMB_OutputParamRange.SelectedIndex = 0 Then
            tempMinMax = MaxMinEnum.MaxFlag
        Else
            tempMinMax = MaxMinEnum.MinFlag
        End If

        ' These writes overwrite parameter 1, added in ShowDAFromOutputWindow, with what the user
        ' finally entered.
        FormDesignAlertSet.DesignAlertParam(1).MinMax = CInt(tempMinMax)
        FormDesignAlertSet.DesignAlertParam(1).Value = tempValue
        FormDesignAlertSet.DesignAlertParam(1).Units = tempUnit

        'create a new alert and add it to the database
        NewDAIndex = DesignAlertMgr.CreateNewDASet(DAName, FormDesignAlertSet.DASetObjType, tempAct)

        ' Copies the edited form-side set, including its object list, into the new manager entry
        ' at the index CreateNewDASet returned.
        DesignAlertMgr.DesignAlertSet(NewDAIndex).CopyMeFrom(FormDesignAlertSet, True, False)

        ' Points the form at the new set before UpdateDAObjectTags, which works on
        ' CurrentDASetIndex.
        CurrentDASetIndex = NewDAIndex

        UpdateDAObjectTags()

        'clear the hit status - since the new alert may be TRUE (we dont want to report it as TRUE until
        'the next Run Alerts is initiated
        DesignAlertMgr.ClearAllDAHitStatus()

    End Function

    ''' <summary>
    ''' Opens the help entry for design alerts.
    ''' </summary>
    Private Sub BTN_Help_Click(sender As System.Object, e As System.EventArgs) Handles BTN_Help.Click
        Call HelpSource.HelpLinks(HelpSource.HelpEnum.Design_Alerts).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Index 1 is checked first, so a list holding a single set disables Up and enables Down. A set
    ''' at the last index can only move up.
    ''' </summary>
    Private Sub SetMovementButtonStates()

        If CurrentDASetIndex = 1 Then
            BTN_MoveUpInList.Enabled = False
            BTN_MoveDownInList.Enabled = True
        ElseIf CurrentDASetIndex = DesignAlertMgr.NumDesignAlertSets Then
            BTN_MoveUpInList.Enabled = True
            BTN_MoveDownInList.Enabled = False
        Else
            BTN_MoveUpInList.Enabled = True
            BTN_MoveDownInList.Enabled = True
        End If

    End Sub

    Private Sub BTN_MoveUpInList_Click(sender As System.Object, e As System.EventArgs) Handles BTN_MoveUpInList.Click
        ' The manager's order changes first, and CurrentDASetIndex follows only if the move
        ' succeeded. For example, a successful move from 3 leaves the index at 2, and the button
        ' states are then recomputed.
        Dim success As Boolean = DesignAlertMgr.MoveDesignAlertSet(CurrentDASetIndex, -1)

        If success Then
            CurrentDASetIndex -= 1

            SetMovementButtonStates()
        End If

        ' The focused tree node moves up one place unless it is already the first root node. This
        ' runs whether or not the manager reported success.
        If Tree_ExistingDAs.FocusedNode IsNot Nothing AndAlso Tree_ExistingDAs.FocusedNode IsNot Tree_ExistingDAs.Nodes.FirstNode Then
            Tree_ExistingDAs.SetNodeIndex(Tree_ExistingDAs.FocusedNode, Tree_ExistingDAs.GetNodeIndex(Tree_ExistingDAs.FocusedNode) - 1)
        End If


    End Sub

    Private Sub BTN_MoveDownInList_Click(sender As System.Object, e As System.EventArgs) Handles BTN_MoveDownInList.Click
        ' Same as moving up, but with direction +1. A successful move from 3 leaves
        ' CurrentDASetIndex at 4.
        Dim success As Boolean = DesignAlertMgr.MoveDesignAlertSet(CurrentDASetIndex, 1)

        If success Then
            CurrentDASetIndex += 1

            SetMovementButtonStates()
        End If

        If Tree_ExistingDAs.FocusedNode IsNot Nothing AndAlso Tree_ExistingDAs.FocusedNode IsNot Tree_ExistingDAs.Nodes.LastNode Then
            Tree_ExistingDAs.SetNodeIndex(Tree_ExistingDAs.FocusedNode, Tree_ExistingDAs.GetNodeIndex(Tree_ExistingDAs.FocusedNode) + 1)

        End If

    End Sub


    ''' <summary>
    ''' Writes every alert set to a file the user picks. The StreamWriter opens with append False,
    ''' so an existing file is replaced. It uses the system default encoding.
    ''' </summary>
    Private Sub BTN_SaveAlertsToFile_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SaveAlertsToFile.Click

        Dim result As System.Windows.Forms.DialogResult
        Dim ErrorString As String
        Dim FileName As String
        Dim FormEditLog As StreamWriter = Nothing

        Try

            result = Common_Mod.DisplaySaveFileDialog("Save Design Alerts As", "Data (*.dat)|*.dat|Text (*.txt)|*.txt|All Files (*.*)|*.*", ".dat", "*.dat")

            If result = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            If Err.Number <> 0 Then
                ErrorString = "The following error occured while opening the file:" + vbCrLf + vbCrLf + Space(6) + CMDialogErrorCheck(Err.Number)
            End If

            ' The chosen path is read from the shared save dialog on FORMMDI, which
            ' DisplaySaveFileDialog filled.
            FileName = FORMMDI.CMDialogSave.FileName

            FormEditLog = New StreamWriter(FileName, False, System.Text.Encoding.Default)

        Catch ex As Exception
            ShowMessage(ex, , "There was a problem saving the file.")
            ' The writer is closed here only if creating it had succeeded before the failure.
            If FormEditLog IsNot Nothing Then FormEditLog.Close()
            Exit Sub
        End Try


        ' On the normal path, the writer is closed only after SaveAllDesignAlerts returns.
        DesignAlertMgr.SaveAllDesignAlerts(FormEditLog, False)

        FormEditLog.Close()

    End Sub

    ''' <summary>
    ''' Reads alert sets from a file and appends tree nodes for them. The file goes through the
    ''' legacy VB file-number API: FreeFile, FileOpen and FileClose.
    ''' </summary>
    Private Sub BTN_LoadAlertsFromFile_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LoadAlertsFromFile.Click

        Dim result As System.Windows.Forms.DialogResult
        Dim ErrorString As String
        Dim FileName As String
        Dim FormEditLog As Integer
        Dim LineIn As String

        Dim StartLine As Integer = 0
        Dim NumDAs As Integer

        ' Records the manager's set count before reading. The node loop below starts at this
        ' index.
        If DesignAlertMgr.DesignAlertSet Is Nothing Then
            NumDAs = 1
        Else
            NumDAs = DesignAlertMgr.DesignAlertSet.Count
        End If

        Try
            result = Common_Mod.DisplayOpenFileDialog("Load Design Alerts", "Data (*.dat)|*.dat|Text (*.txt)|*.txt|All Files (*.*)|*.*", ".dat", "*.dat", Me)

            If result = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            If Err.Number <> 0 Then
                ErrorString = "The following error occured while opening txt file:" + vbCrLf + vbCrLf + Space(6) + CMDialogErrorCheck(Err.Number)
            End If

            FileName = FORMMDI.CMDialogOpen.FileName

            ' FreeFile returns an unused file number. The same number is passed to every later
            ' read and to FileClose.
            FormEditLog = FreeFile()
            FileOpen(FormEditLog, FileName, OpenMode.Input)

        Catch ex As Exception
            ShowMessage(ex, , "There was a problem loading the file.")
            FileClose(FormEditLog)
            Exit Sub
        End Try

        'check for heading
        FindHeading(FormEditLog, "[DESIGN ALERTS]", StartLine)

        'if heading not found then exit with warning
        If StartLine <> 0 Then
            ShowMessage("Design Alert heading not found. No design alerts loaded.")
            FileClose(FormEditLog)
            Exit Sub
        End If

        'if heading was found then fall through in code
        LoadHeadingData(FormEditLog, "[DESIGN ALERTS]", 0)

        ' Reads the sets into DesignAlertMgr from the open file. The file is closed straight
        ' after.
        DesignAlertMgr.ReadAllDesignAlerts(FormEditLog, False, LineIn)

        FileClose(FormEditLog)

        'update the control displays with the newly loaded DAs
        PreventParamUpdateFlag = True

        If DesignAlertMgr.NumDesignAlertSets > 0 Then

            'convert all the DAs to be 1 parameter each.
            DesignAlertMgr.ConvertOldAlertsToOneParam()

            ' Walks from the pre-load index NumDAs up to the new total. For example, with NumDAs 4
            ' and a total of 7 after loading, nodes are appended for sets 4 through 7.
            For i = NumDAs To DesignAlertMgr.NumDesignAlertSets

                ' Scales the object type's picture into a 16x16 icon for the node.
                Dim DAIcon As New Bitmap(GetObjTypePic(CType(DesignAlertMgr.DesignAlertSet(i).DASetObjType, objtypesEnum)), New Size(16, 16))

                ' The values are positional: the set object, its name, its parameter 1 display
                ' string, its object count and the icon. Each node is added under
                ' AlertTreeRootNode.
                Tree_ExistingDAs.AppendNode(New Object() {DesignAlertMgr.DesignAlertSet(i), DesignAlertMgr.DesignAlertSet(i).DASetName, DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).GetDisplayString, DesignAlertMgr.DesignAlertSet(i).NumObjectsListed(), DAIcon}, AlertTreeRootNode)

            Next

            ' Focuses the first root node after the load.
            Tree_ExistingDAs.FocusedNode = Tree_ExistingDAs.Nodes(0)

        End If

        PreventParamUpdateFlag = False

    End Sub

    ''' <summary>
    ''' Commits a name edit when the text box loses focus. This is skipped while NewAlertFlag or
    ''' DeleteFlag is set, so no rename runs during those operations.
    ''' </summary>
    Private Sub TXT_Name_Unfocus(sender As Object, e As System.EventArgs) Handles TXT_DAName.LostFocus

        If NewAlertFlag Or DeleteFlag Then Exit Sub

        ChangeAlertName()

    End Sub

    ''' <summary>
    ''' Enter is swallowed and focus moves to the tree. That fires LostFocus on TXT_DAName, which
    ''' commits the name through ChangeAlertName.
    ''' </summary>
    Private Sub TXT_Name_Enter(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TXT_DAName.KeyDown

        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Tree_ExistingDAs.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Renames the set at CurrentDASetIndex to the text box contents and mirrors the name in the
    ''' focused tree node.
    ''' </summary>
    Private Sub ChangeAlertName()
        Dim result As System.Windows.Forms.DialogResult
        Dim NewAbbrev As String
        Dim ErrorString As String
        Dim OldAbbrev As String
        Dim DupIndex As Integer

        OldAbbrev = DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DASetName
        NewAbbrev = TXT_DAName.Text

        ' With Option Compare Text this test ignores case, so changing "Pump A" to "PUMP A" counts
        ' as no change and nothing is renamed.
        If OldAbbrev = NewAbbrev Then Exit Sub

        DupIndex = DesignAlertMgr.GetDAIndexFromName(NewAbbrev)

        ' A name that GetDAIndexFromName finds shows an error and leaves both the set and the tree
        ' unchanged. The text box keeps the rejected text.
        If DupIndex > 0 Then
            ShowMessage("That name is already used for a Design Alert. Please enter a new name.", , MsgErrType.MsgError, Me)

            Exit Sub

        End If

        ' An empty name skips the manager rename.
        If Not String.IsNullOrEmpty(NewAbbrev) Then DesignAlertMgr.RenameDesignAlertSet(CurrentDASetIndex, OldAbbrev, NewAbbrev)

        ' Writes the new name into the focused node's name column. This runs whether or not the
        ' manager rename ran, and assumes a node is focused.
        Tree_ExistingDAs.FocusedNode.SetValue(cl_AlertName, NewAbbrev)


    End Sub


End Class
