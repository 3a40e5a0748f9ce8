' Edits parametric studies for an analysis setup: a combo box lists the studies of a study
' manager, and a tree shows the selected study's parameters under fixed root nodes. The
' constructor copies the incoming solution utilities data, takes the study manager from that copy,
' and builds a drag hint and three help flyouts. The Load event then fills the screen. Every study
' command (new, rename, delete, duplicate, change of selection) changes the manager first and then
' calls LoadStudySelectionValues, which rebuilds the combo, tree, time limit and run count. A
' _loadingStudy flag stays raised during that rebuild so the combo's selection handler ignores the
' changes the rebuild makes itself.
Imports CodeBase.Parametric

Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Friend Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

#Region " Initialization "

    ''' <summary>
    ''' The data passed in is not edited directly. Its contents are copied into a new
    ''' SolutionUtilitiesData that this control keeps, and the study manager comes from that copy.
    ''' </summary>
    Friend Sub New(ByVal solutionUtilitiesDataIn As AnalysisSetup.SolutionUtilitiesData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.SolutionUtilitiesData = New AnalysisSetup.SolutionUtilitiesData
        ' ALL_SECTIONS_IN_GROUP asks CopyMeFrom to bring over every section, so the copy holds the
        ' parametric study manager as well as the other setup data.
        Me.SolutionUtilitiesData.CopyMeFrom(solutionUtilitiesDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Me._treeData = New List(Of ParameterDataViewItem)
        'Add any initialization after the InitializeComponent() call.
        Me._paramManager = SolutionUtilitiesData.ParametricStudyManager
        ' These lookup dictionaries, keyed by API parameter object, by integer and by distribution
        ' kind, start empty here.
        Me._apiParamObjComboEnumItems = New Dictionary(Of AFTAPIParameters.APIParamObj, ComboEnumItem)
        Me._paramParameterComboEnumItems = New Dictionary(Of Integer, ComboEnumItem)
        Me._distributionComboEnumItems = New Dictionary(Of Parametric.Distribution.Distributions, ComboEnumItem)

        Me.TS_TreeToolstrip.Renderer = New ToolStripRenderer

        ' The label stays blank until RefreshRunCountLabel fills it during the first load.
        Me.LBL_RunsRequired.Text = ""

        ' Both helpers must run after InitializeComponent: the drag note reads the tree's
        ' position, and the flyouts attach to designer-created pictures and panels.
        CreateDragNote()
        CreateFlyoutTips()

    End Sub

    ''' <summary>
    ''' The label is positioned once, 50 pixels right of the tree's left edge and directly under its
    ''' bottom edge, using the tree's bounds at construction. It is added to this control's own
    ''' Controls and brought to the front so it draws over neighbouring controls when shown.
    ''' </summary>
    Private Sub CreateDragNote()
        _dragNote = New Label
        _dragNote.Visible = False
        _dragNote.Text = "Hold SHIFT to nest/unnest child independents"
        _dragNote.Font = New Drawing.Font(_dragNote.Font, Drawing.FontStyle.Italic)
        _dragNote.AutoSize = True
        _dragNote.BackColor = Color.Lavender
        _dragNote.ForeColor = Color.Black
        _dragNote.Location = New Point(TREE_Variables.Left + 50, TREE_Variables.Bottom)
        Me.Controls.Add(_dragNote)
        _dragNote.BringToFront()
    End Sub

    ''' <summary>
    ''' Any flyout controls already on this control are removed before the three new tips are built
    ''' and attached.
    ''' </summary>
    Private Sub CreateFlyoutTips()

        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is AFTTooltipFlyout Then
                Me.Controls.Remove(ctrl)
            End If
        Next

        Dim tipData As AFTTipData

        ' The description strings use the flyout's markup: </br> for line breaks, <b> and <i> for
        ' emphasis, <color=red> for warnings and <image=#name> for inline icons.
        tipData = New AFTTipData
        tipData.Title = "Parametric Study"
        Dim shortStr As New System.Text.StringBuilder
        shortStr.Append("A Parametric Study allows you to visualize the behavior ")
        shortStr.Append("of model outputs while varying model inputs.</br></br>")
        shortStr.Append("Many input and output parameters are available, and any number of ")
        shortStr.Append("parameters can be considered.</br></br>")
        shortStr.Append("Results are shown in an external viewing tool.")
        tipData.ShortDescription = shortStr.ToString
        AFTTooltipFlyout.CreateFlyoutTip(PIC_GeneralHelp, Me, tipData, Nothing, BeakPanelBeakLocation.Left, 1.0, 250)

        tipData = New AFTTipData
        tipData.Title = "Managing Parameters"
        shortStr = New System.Text.StringBuilder
        shortStr.Append("Click <image=#independent_variable> <b>Add Independent</b> to create a parameter to vary.</br></br>")
        shortStr.Append("Multiple independent variables can be varied simultaneously with a <image=#independent_linked_variable> <b>Linked Group</b>. ")
        shortStr.Append("Drag independent parameters into the group (like a folder) to link them.</br></br>")
        shortStr.Append("Add output values to be recorded with a <image=#dependent_variable> <b>Dependent</b>. Only these values will be available for analysis, ")
        shortStr.Append("regular output is not available.")
        tipData.ShortDescription = shortStr.ToString
        ' An expand section appears under the short description, with Hint as its clickable header
        ' and Description as the text it reveals.
        Dim expand As New AFTTipData.AFTTipExpandData
        expand.Hint = "<image=#independent_linked_variable> Linked Group Example"
        shortStr = New System.Text.StringBuilder
        shortStr.Append("Consider investigating the position of a junction along a pipeline.</br></br>")
        shortStr.Append("'Junction Position' is not a variable that can be changed. However, 'Pipe Length' is a valid independent variable. ")
        shortStr.Append("To maintain a fixed pipeline length, the junction can therefore be 'moved' by increasing the upstream pipe length while descreasing the downstream pipe length.</br></br>")
        shortStr.Append("This can be accomplished by <i>linking</i> these two independent parameters together such that, for example, the upstream pipe uses a distribution of ")
        shortStr.Append("[ 10 km, 20 km, 30 km ] while the downstream uses [ 30 km, 20 km, 10 km ]. It is not useful to run all 9 combinations of these two sets. Instead, ")
        shortStr.Append("by linking the variables, only 3 scenarios will be run and the total pipe length always be 40 km.</br></br>")
        ' As the text explains, linking two independents of three values each gives 3 runs instead
        ' of 3 × 3 = 9.
        shortStr.Append("All linked independents therefore require the same count of permutations.</br></br>")
        expand.Description = shortStr.ToString
        tipData.Expands.Add(expand)
        AFTTooltipFlyout.CreateFlyoutTip(PIC_ToolbarHelp, Me, tipData, Nothing, BeakPanelBeakLocation.Left, 1.0, 350)

        tipData = New AFTTipData
        tipData.Title = "Taking care with Parametric Studies"
        shortStr = New System.Text.StringBuilder
        shortStr.Append("Independent parameters direct the Parametric Study to make direct modifications to underlying values. <b>Care is required to avoid unintended behaviors</b>.</br></br>")
        shortStr.Append("Changing a value directly means you are able to change values that <color=red>would not normally be accessible</color> in the object's state. Expand the section <i>Modifiying inaccessble values</i> below for an example.</br></br>")
        shortStr.Append("It is also possible to force <color=red>invalid inputs</color> onto objects. Expand the section <i>Invalid data</i> below for an example.")
        tipData.ShortDescription = shortStr.ToString
        expand = New AFTTipData.AFTTipExpandData
        expand.Hint = "Modifying inaccessible values"
        shortStr = New System.Text.StringBuilder
        shortStr.Append("It is possible to modify values that are not exposed through normal interfaces.</br></br>")
        shortStr.Append("For example, consider a Valve junction whose loss model is set to use a constant K Factor of 10. ")
        shortStr.Append("You are able to instruct the Parametric Study to change any 'valve parameter' and can therefore tell it to modify 'Open Percentage' on this valve. ")
        shortStr.Append("The 'Open Percent' variable exists on the valve object, but is unused in the current state (K Factor). ")
        shortStr.Append("However, the Parametric engine does not recognize this. <b>It will change the underlying 'Open Percent' value, even though it will not be used in simulation.</b> ")
        shortStr.Append("This can result in unexpected behavior if the configuration is not carefully applied. The tool will 'successfully' change the 'Open Percent,' but the flow through the valve will not be impacted, because the variable being changed is not currently relevant. </br></br>")
        shortStr.Append("<b><color=red>It is important that you verify you are changing the intended variables. Test a run with a few points before running a large study.</color></b>")
        expand.Description = shortStr.ToString
        tipData.Expands.Add(expand)
        Dim expand2 As AFTTipData.AFTTipExpandData
        ' The caution tip carries two expand sections, so a second object is built and both are
        ' added to the same Expands list.
        expand2 = New AFTTipData.AFTTipExpandData
        expand2.Hint = "Invalid data"
        shortStr = New System.Text.StringBuilder
        shortStr.Append("In some instances, it is possible to bypass normal data integrity checks with the Parametric Study.</br></br>")
        shortStr.Append("For example, the direct application of values means you can define a 'Fluid Temperature' outside of the normally allowable range. ")
        shortStr.Append("For liquid water at atmospheric pressure, this range would be 0 to 100 degrees Celsius. ")
        shortStr.Append("However, it would be possible to instruct a study to vary the temperature from 50 to 150 degrees Celsius. ")
        shortStr.Append("This can result in unexpected behavior above 100 degrees Celsius.</br></br>")
        shortStr.Append("In general, this type of undefined behavior can result in anything from no apparent change to output values, unintended side-effects including application bugs, or even application crashes. ")
        shortStr.Append("<b><color=red>It is important that you verify the inputs you are applying are logical and physical across their entire range.</color></b>")
        expand2.Description = shortStr.ToString
        tipData.Expands.Add(expand2)
        ' This tip is attached to the caution panel, and the panel's picture, help icon and label
        ' are passed with it. The other two tips pass Nothing here.
        Dim cautionControls As New List(Of Control)
        cautionControls.Add(PIC_GeneralCaution)
        cautionControls.Add(PIC_GeneralCautionHelp)
        cautionControls.Add(LBL_GeneralCaution)
        AFTTooltipFlyout.CreateFlyoutTip(PNL_GeneralCaution, Me, tipData, cautionControls, BeakPanelBeakLocation.Left, 1.0, 500)

    End Sub

    ''' <summary>
    ''' The constructor never fills the screen; the combo, tree and time limit are first populated
    ''' here, when the control loads.
    ''' </summary>
    Private Sub AS_ParametricStudyUC_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.LoadStudySelectionValues()
    End Sub

    Friend Sub TransferData()

        'nop, nothing to do

    End Sub

#End Region

    ''' <summary>
    ''' This toggles everything that needs a selected study. BTN_NewStudy is not touched, so a study
    ''' can still be created when none exist.
    ''' </summary>
    Private Sub SetStudyControlsEnabledState(ByVal enabled As Boolean)
        BTN_RenameStudy.Enabled = enabled
        BTN_DuplicateSelectedStudy.Enabled = enabled
        BTN_DeleteSelectedStudy.Enabled = enabled
        TS_TreeToolstrip.Enabled = enabled
        TREE_Variables.Enabled = enabled
        LBL_TimeLimit.Enabled = enabled
        TXT_TimeLimit.Enabled = enabled
        CMB_TimeLimitUnits.Enabled = enabled
        CMB_SelectedStudy.Enabled = enabled
        OPT_ModeIgnore.Enabled = enabled
        OPT_ModeRun.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Used when no study exists: hides the parameter and distribution panels, selects Ignore mode
    ''' and blanks the time limit. The tree refresh shows the list that the caller has just emptied.
    ''' </summary>
    Private Sub ClearStudySelectionValues()

        LAYOUT_ParameterSettings.Visibility = LayoutVisibility.Never
        LAYOUT_Distribution.Visibility = LayoutVisibility.Never

        OPT_ModeIgnore.Checked = True

        TREE_Variables.RefreshDataSource()

        TXT_TimeLimit.Text = ""

    End Sub

    ''' <summary>
    ''' This is the single refresh point. It rebuilds the combo from the manager's study list,
    ''' rebuilds the tree roots, reads the selected study's run mode and time limit, loads its
    ''' parameters into the tree, and updates the run count.
    ''' </summary>
    Private Sub LoadStudySelectionValues()

        ' Assigning DataSource and SelectedIndex below raises SelectedIndexChanged. With this flag
        ' set, that handler exits instead of calling back into this method.
        _loadingStudy = True

        ' Each pair records a study's position in Studies. The rename, delete, duplicate and
        ' selection handlers read that position back from the combo's selected item.
        Dim studyIndexesNames As New List(Of IndexNamePair)
        For i As Integer = 0 To _paramManager.Studies.Count - 1
            studyIndexesNames.Add(New IndexNamePair() With {.Index = i,
                                                            .Name = _paramManager.Studies(i).Name})
        Next

        CMB_SelectedStudy.DataSource = studyIndexesNames
        CMB_SelectedStudy.DisplayMember = "Name"

        ' The tree's backing list is rebuilt on every load, so nodes from the previously selected
        ' study never remain.
        _treeData.Clear()

        If _paramManager.Studies.Count = 0 Then
            SetStudyControlsEnabledState(False)
            ClearStudySelectionValues()
        Else
            SetStudyControlsEnabledState(True)
            ' The two root nodes have fixed IDs -1 and -2, and both take ROOT_ID as their parent.
            ' They are added before the tree is refreshed and before LoadTreeData runs.
            Dim indRootNode As New ParameterDataViewItem With {.ID = -1,
                                                               .PrimaryIndex = -1,
                                                               .ParentID = ROOT_ID,
                                                               .Name = "Independent Variables",
                                                               .ParametricType = ParameterDataViewItem.ParametricTypes.RootIndependent}
            Dim depRootNode As New ParameterDataViewItem With {.ID = -2,
                                                               .PrimaryIndex = -2,
                                                               .ParentID = ROOT_ID,
                                                               .Name = "Dependent Variables",
                                                               .ParametricType = ParameterDataViewItem.ParametricTypes.RootDependent}
            _treeData.Add(indRootNode)
            _treeData.Add(depRootNode)

            TREE_Variables.RefreshDataSource()

            OPT_ModeRun.Checked = _paramManager.RunParametric

            ' The combo is set to the manager's remembered index while _loadingStudy is still
            ' True, so the selection handler does not treat it as a user change.
            Me.CMB_SelectedStudy.SelectedIndex = _paramManager.SelectedStudyIndex
            If _paramManager.Studies.Count = 0 Then
                BTN_RenameStudy.Enabled = False
                BTN_DeleteSelectedStudy.Enabled = False
                LBL_TimeLimit.Enabled = False
                TXT_TimeLimit.Enabled = False
                TXT_TimeLimit.Text = ""
                CMB_TimeLimitUnits.Enabled = False
                CMB_TimeLimitUnits.Items.Clear()
            Else
                BTN_RenameStudy.Enabled = True
                BTN_DeleteSelectedStudy.Enabled = True
                LBL_TimeLimit.Enabled = True
                TXT_TimeLimit.Enabled = True
                ' The time limit value and units come from the selected study. The unit list is
                ' loaded before Change_ComboBox_ListIndex selects the study's stored unit in it.
                TXT_TimeLimit.Text = _paramManager.SelectedStudy.RunTimeLimit.ToString
                CMB_TimeLimitUnits.Enabled = True
                Units_Mod.Load_Time_Units(CMB_TimeLimitUnits)
                CommonControls.Change_ComboBox_ListIndex(CMB_TimeLimitUnits, _paramManager.SelectedStudy.RunTimeLimitUnits)
            End If

            ' LoadTreeData runs after the root nodes exist and after the tree has been refreshed
            ' with them. ExpandAll then opens every level.
            LoadTreeData()
            TREE_Variables.ExpandAll()

        End If

        ' The run count label is refreshed whether or not any study exists.
        RefreshRunCountLabel()

        _loadingStudy = False

    End Sub

    ''' <summary>
    ''' The dialog is shown repeatedly until a valid name is entered or the user cancels. For
    ''' example, typing an existing name shows an OK/Cancel warning: OK reopens the dialog with its
    ''' default text, and Cancel ends the loop with nameOK False, so no study is added.
    ''' </summary>
    Private Sub BTN_NewStudy_Click(sender As Object, e As EventArgs) Handles BTN_NewStudy.Click
        Dim newStudyName As String = ""
        Dim loop1 As Boolean = True
        Dim nameOK As Boolean = False
        Dim result As DialogResult
        Do
            Dim Add_Window As New General_Textbox_Form With {.Text = "New Study"}
            Add_Window.TXT_Name.Text = "New Study"
            Add_Window.LBL_Header.Text = "Study Name:"
            If Add_Window.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' The checks run in order: an existing name first, then a blank name, then the
                ' reserved word 'None'. Each failing check sets result just before the test below
                ' reads it.
                If _paramManager.Studies.Any(Function(s) s.Name = Add_Window.TXT_Name.Text) Then
                    result = ShowMessage("A study with this name already exists.", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                    nameOK = False
                ElseIf String.IsNullOrWhiteSpace(Add_Window.TXT_Name.Text) Then
                    result = ShowMessage("The study name cannot be blank.", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                    nameOK = False
                ElseIf Add_Window.TXT_Name.Text = "None" Then
                    result = ShowMessage("The study name cannot be 'None'.", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                    nameOK = False
                Else
                    nameOK = True
                    newStudyName = Add_Window.TXT_Name.Text
                    loop1 = False
                End If
                If nameOK = False AndAlso result = Windows.Forms.DialogResult.Cancel Then
                    loop1 = False
                End If
            Else
                loop1 = False
            End If
            ' A new dialog is created on every pass, so each one is disposed before the loop
            ' repeats or ends.
            Add_Window.Dispose()
        Loop While loop1

        If nameOK = True Then
            ' The manager adds the study and makes it the selected one. The reload then shows it
            ' in the combo and the tree.
            _paramManager.AddAndSelectNewStudy(newStudyName)
            Me.LoadStudySelectionValues()
        End If

    End Sub

    ''' <summary>
    ''' Works like the new-study loop, but the dialog starts with the current name, and leaving that
    ''' name unchanged is accepted.
    ''' </summary>
    Private Sub BTN_RenameStudy_Click(sender As Object, e As EventArgs) Handles BTN_RenameStudy.Click
        Dim selectedStudy As IndexNamePair = CType(CMB_SelectedStudy.SelectedItem, IndexNamePair)
        If selectedStudy Is Nothing Then Exit Sub
        Dim selectedStudyName As String = ""
        Dim loop1 As Boolean = True
        Dim nameOK As Boolean = False
        Dim result As DialogResult
        Do
            Dim Add_Window As New General_Textbox_Form With {.Text = "Rename Study"}
            Add_Window.TXT_Name.Text = selectedStudy.Name
            Add_Window.LBL_Header.Text = "Study Name:"
            If Add_Window.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The unchanged name is accepted before the duplicate check, because that check
                ' would otherwise find the study itself and reject the name.
                If Add_Window.TXT_Name.Text = _paramManager.SelectedStudy.Name Then
                    nameOK = True
                    selectedStudyName = _paramManager.SelectedStudy.Name
                    loop1 = False
                Else
                    If _paramManager.Studies.Any(Function(s) s.Name = Add_Window.TXT_Name.Text) Then
                        result = ShowMessage("A study with this name already exists.", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                        nameOK = False
                    ElseIf String.IsNullOrWhiteSpace(Add_Window.TXT_Name.Text) Then
                        result = ShowMessage("The study name cannot be blank.", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                        nameOK = False
                    ElseIf Add_Window.TXT_Name.Text = "None" Then
                        result = ShowMessage("The study name cannot be 'None'.", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                        nameOK = False
                    Else
                        nameOK = True
                        selectedStudyName = Add_Window.TXT_Name.Text
                        loop1 = False
                    End If
                End If
                If nameOK = False AndAlso result = Windows.Forms.DialogResult.Cancel Then
                    loop1 = False
                End If
            Else
                loop1 = False
            End If
            Add_Window.Dispose()
        Loop While loop1

        If nameOK = True Then
            _paramManager.SelectedStudy.Name = selectedStudyName
            ' The combo's IndexNamePair names were taken when the list was built, so the list must
            ' be rebuilt to show the new name.
            LoadStudySelectionValues()
        End If

    End Sub

    Private Sub BTN_DeleteSelectedStudy_Click(sender As Object, e As EventArgs) Handles BTN_DeleteSelectedStudy.Click
        Dim selectedStudy As IndexNamePair = CType(CMB_SelectedStudy.SelectedItem, IndexNamePair)
        If selectedStudy Is Nothing Then Exit Sub
        ' Nothing is deleted unless the user answers Yes to this prompt.
        Dim response As DialogResult = ShowMessage("Are you sure you want to delete the selected study (" & selectedStudy.Name & ")?", MessageBoxButtons.YesNo, MessageBoxIcon.None)
        If response = Windows.Forms.DialogResult.Yes Then
            _paramManager.DeleteSelectedStudy()
            LoadStudySelectionValues()
            If _paramManager.Studies.Count = 0 Then
                ' When the last study has been deleted, the manager's run flag is switched off.
                ' The reload above has already selected Ignore mode, because
                ' ClearStudySelectionValues runs when no studies remain.
                _paramManager.RunParametric = False
            End If
        End If
    End Sub

    Private Sub BTN_DuplicateSelectedStudy_Click(sender As Object, e As EventArgs) Handles BTN_DuplicateSelectedStudy.Click
        Dim selectedStudy As IndexNamePair = CType(CMB_SelectedStudy.SelectedItem, IndexNamePair)
        If selectedStudy Is Nothing Then Exit Sub
        ' The prefix is added again and again until the name is unused. For example, if the source
        ' is "A" and "(Copy) A" already exists, the result is "(Copy) (Copy) A".
        Dim copyName As String = "(Copy) " & selectedStudy.Name
        Do While _paramManager.Studies.Any(Function(s) s.Name = copyName)
            copyName = "(Copy) " & copyName
        Loop
        _paramManager.AddAndSelectNewStudy("(Copy)")
        ' AddAndSelectNewStudy changes the selection, so SelectedStudy now refers to the new
        ' study. The source is reached through the index saved in the combo item before the add.
        _paramManager.SelectedStudy.CopyMeFrom(_paramManager.Studies(selectedStudy.Index))
        ' The name is set after CopyMeFrom, so whatever the copy writes, the result is named
        ' "(Copy) " followed by the source name, repeated until no other study has that name. The
        ' "(Copy)" passed to AddAndSelectNewStudy is only a placeholder.
        _paramManager.SelectedStudy.Name = copyName
        LoadStudySelectionValues()
    End Sub

    ''' <summary>
    ''' Only a user's change of selection gets past the _loadingStudy check. The chosen index is
    ''' stored in the manager, and the whole screen is then reloaded for that study.
    ''' </summary>
    Private Sub CMB_SelectedStudy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SelectedStudy.SelectedIndexChanged
        If Me._loadingStudy = True Then Exit Sub
        Dim selectedStudy As IndexNamePair = CType(CMB_SelectedStudy.SelectedItem, IndexNamePair)
        _paramManager.SelectedStudyIndex = selectedStudy.Index
        LoadStudySelectionValues()
    End Sub

End Class
