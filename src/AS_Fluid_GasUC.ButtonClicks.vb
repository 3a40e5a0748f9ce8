' Event handlers for a user control that picks the fluids a project uses, moving items from
' LVW_AvailableFluids into TVW_ProjectFluids and keeping SystemData in step. What Add does depends
' on the checked database option. The standard and user-library options keep one fluid that also
' becomes SystemData.ProjectFluid(1). The Chempak and RefProp options add fluids as tree nodes
' with aliases and reject duplicates. The other handlers save the project fluid to the custom
' database, open the mixture and library forms, and import mixtures from an .aro file. OK
' validates the entries, then transfers them, while Cancel copies SystemData back from
' SaveSystemData. Option Compare Text makes every string "=" and "<>" in this file
' case-insensitive.
Option Compare Text
#Region " Option Definitions "
Option Strict Off
Option Explicit On
#End Region

Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Friend Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

	''The Fluid with the system properties form is used to both view and modify
	''existing fluids as well as get information on a new fluid

    Public WithEvents OPT_Database_AFTStandard As System.Windows.Forms.RadioButton
	
    Private Sub BTN_Add_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Add.Click
        ' In EXE_Mode a failing statement is skipped and execution continues, so one bad step does
        ' not end the handler.
        If EXE_Mode Then On Error Resume Next
		
        ' Every branch below reads SelectedItems.Item(0), so the handler must return while nothing
        ' is selected.
        If LVW_AvailableFluids.SelectedItems.Count = 0 Then Exit Sub
		
		Dim Msg As String
		Dim Response As System.Windows.Forms.DialogResult
		
		If OPT_Database_AFTStandard.Checked Or OPT_Database_UserLib.Checked Then
            ' Fluid must be a standard or user defined fluid.
            ' OK, since only one standard fluid can be in the list, I just need to
            ' check to see if there is already a fluid in the treeview.
            If TVW_ProjectFluids.Nodes.Count > 0 Then
                ' Re-adding the fluid that is already in the tree does nothing, because the names
                ' compare equal without regard to case. A different fluid replaces the old one
                ' only if the user answers Yes.
                If LVW_AvailableFluids.SelectedItems.Item(0).Text = TVW_ProjectFluids.Nodes.Item(0).Text Then
                    Exit Sub
                Else
                    Msg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems.Item(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes.Item(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes.Item(0).Text & "' removed?"
                    Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    If Response = System.Windows.Forms.DialogResult.No Then Exit Sub
                    TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes.Item(0)
                    RemoveFluid()
                End If
            End If

            ' Set this fluid as the system data default after removing previous fluid(s)
            Call SetFluidToNone()

            Dim DefaultFluid As System.Windows.Forms.TreeNode
            ' DataFileLine is never assigned here, so it reaches SetUpCustomFluidData as 0.
            Dim DataFileLine As Integer
            ' The node takes the list item's image key and text, and copying the Tag keeps the
            ' item's identifier on the node.
            DefaultFluid = AddNodeToTreeView(TVW_ProjectFluids, "", LVW_AvailableFluids.SelectedItems.Item(0).ImageKey, LVW_AvailableFluids.SelectedItems.Item(0).Text, -1, Nothing)
            DefaultFluid.Tag = LVW_AvailableFluids.SelectedItems.Item(0).Tag

            ' Now set the data
            SetUpCustomFluidData(TVW_ProjectFluids.Nodes.Item(0).Text, SystemData.ProjectFluid(1), 0, DataFileLine)

            ResetStateAndEnthalpyModels()
            LVW_AvailableFluids.SelectedIndices.Clear()
            TVW_ProjectFluids.SelectedNode = DefaultFluid
            ' The NodeClick handler is called directly with a synthetic left click on the new
            ' node, so the rest of the control refreshes as if the user had clicked it.
            ' LoadArrowFluidCombos then runs after the fluid data is in place.
            TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(DefaultFluid, System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
            LoadArrowFluidCombos()
        ElseIf OPT_Database_Chempak.Checked Then
			' The following code checks to be sure that more than one fluid is not added to the project
			On Error Resume Next
			' On Error Resume Next stays in force for the rest of the handler, and clearing Err
			' starts this branch with no leftover error.
			Err.Clear()
			Dim TempStr As String = ""
			Dim AppNumber As Integer = GetAppNumber(TempStr)
            ' Only when GetAppNumber returns 20 is the project held to one fluid. Unlike the
            ' standard branch, the user is asked to remove the existing fluid even when it is the
            ' same one being added.
            If AppNumber = 20 Then
                If TVW_ProjectFluids.Nodes.Count > 0 Then
                    Msg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems.Item(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes.Item(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes.Item(0).Text & "' removed?"
                    Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    If Response = System.Windows.Forms.DialogResult.No Then Exit Sub
                    TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes.Item(0)
                    RemoveFluid()
                End If
            End If

            ' For DemoType 1 or 3, only fluids that IsChempakDemoFluid accepts can be added. Any
            ' other fluid gets a message listing the allowed ones, and nothing is added.
            If DemoType = 1 Or DemoType = 3 Then
                If Not IsChempakDemoFluid(LVW_AvailableFluids.SelectedItems.Item(0).Text) Then
                    Msg = "Demo Option 1 only accepts the following Chempak fluids:" & vbCrLf & vbCrLf & DemoChempakFluidList()
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            End If

            ' The list item's Tag is looked up as a node key, and the same Tag is passed to
            ' AddNodeToTreeView below when the node is created.
            If TVW_ProjectFluids.Nodes.ContainsKey(CType(LVW_AvailableFluids.SelectedItems.Item(0).Tag, String)) Then
                Msg = "This fluid has already been added to the project."
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Else
                Dim NewNode As System.Windows.Forms.TreeNode
                NewNode = AddNodeToTreeView(TVW_ProjectFluids, "", CType(LVW_AvailableFluids.SelectedItems.Item(0).Tag, String), LVW_AvailableFluids.SelectedItems.Item(0).Text, -1, Nothing)
                TVW_ProjectFluids.SelectedNode = NewNode
                NewNode.EnsureVisible()
                TempStr = NewNode.Text
                ' The alias is registered under the new node's text, which is the fluid's display
                ' name.
                AddNewAlias(TempStr)
            End If
        ElseIf OPT_Database_RefProp.Checked Then
            ' The following code checks to be sure that more than one fluid is not added to the project
            On Error Resume Next
            Err.Clear()
            Dim TempStr As String = ""
            Dim AppNumber As Integer = GetAppNumber(TempStr)
            ' Same single-fluid rule as the Chempak branch, but with no demo restriction.
            If AppNumber = 20 Then
                If TVW_ProjectFluids.Nodes.Count > 0 Then
                    Msg = "If you add the fluid '" & LVW_AvailableFluids.SelectedItems.Item(0).Text & "' you must first remove the previous fluid '" & TVW_ProjectFluids.Nodes.Item(0).Text & "'. Would you like '" & TVW_ProjectFluids.Nodes.Item(0).Text & "' removed?"
                    Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    If Response = System.Windows.Forms.DialogResult.No Then Exit Sub
                    TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes.Item(0)
                    RemoveFluid()
                End If
            End If

            If TVW_ProjectFluids.Nodes.ContainsKey(CType(LVW_AvailableFluids.SelectedItems.Item(0).Tag, String)) Then
                Msg = "This fluid has already been added to the project."
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Else
                Dim NewNode As System.Windows.Forms.TreeNode
                NewNode = AddNodeToTreeView(TVW_ProjectFluids, "", CType(LVW_AvailableFluids.SelectedItems.Item(0).Tag, String), LVW_AvailableFluids.SelectedItems.Item(0).Text, -1, Nothing)
                TVW_ProjectFluids.SelectedNode = NewNode
                NewNode.EnsureVisible()
                TempStr = NewNode.Text
                AddNewAlias(TempStr)
            End If
		End If
	End Sub
	
	''' <summary>
	''' Fills the fluid object from the first tree node: its name, its alias from GetAliasName, and
	''' no mixtures. It assumes the tree has at least one node.
	''' </summary>
	Private Sub SaveStandardFluid(ByRef LocalFluidObj As Fluid)

        If EXE_Mode Then On Error Resume Next
        With LocalFluidObj
            .FluidName = TVW_ProjectFluids.Nodes.Item(0).Text
            .FluidNameAlias = GetAliasName(.FluidName)

            .ClearAllMixtures()

        End With
	End Sub
	
    Private Sub BTN_AddToDatabase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddToDatabase.Click
        If OPT_Database_AFTStandard.Checked Then
            ' This needs a selected node. GetCustomFluidIndex returns 0 when the name is not in
            ' the custom database, and a positive value when it is.
            Dim TempString As String = TVW_ProjectFluids.SelectedNode.Text
            If GetCustomFluidIndex(TempString) > 0 Then
                Dim Done As Boolean = False
                ' The dialog repeats until the user enters an unused name or cancels. For example,
                ' if "Water" exists the dialog proposes "Water_1". If the user accepts that and it
                ' exists too, TempString becomes "Water_1" and the next proposal is "Water_1_1".
                Do Until Done
                    Dim NewName As New General_Textbox_Form
                    NewName.Text = "Fluid Name"
                    NewName.TXT_Name.Text = TempString & "_1"
                    If NewName.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        TempString = NewName.TXT_Name.Text
                        If GetCustomFluidIndex(TempString) = 0 Then
                            Done = True
                        Else
                            'User Knows File Name is there
                        End If
                    Else
                        Exit Sub
                    End If
                Loop
            End If
            Dim Msg As String = "Do you want to add " & TempString & " to the fluid database?"
            Dim Response As System.Windows.Forms.DialogResult = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            If Response = System.Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor

                Dim TempFluid As Fluid
                TempFluid = Nothing
                TempFluid = New Fluid
                With TempFluid
                    ' The saved copy is taken from SystemData.ProjectFluid(1) and becomes an
                    ' editable type-1 fluid under the new name. If the project fluid has no name,
                    ' nothing is saved and the user is told.
                    If Not EmptyString(SystemData.ProjectFluid(1).FluidName) Then
                        .CopyMeFromFluidData(SystemData.ProjectFluid(1), False, False, False)
                        .FluidName = TempString
                        .FluidReadOnly = False
                        .FluidType = 1
                    Else
                        Cursor.Current = Cursors.Default
                        Msg = "Could not find fluid in database."
                        Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                        Exit Sub
                    End If
                End With
                Call AddCustomFluid(TempFluid)
                ' The available list is reloaded so that the newly saved fluid shows up.
                Call LoadFluidsIntoList(1, LVW_AvailableFluids, False, False)
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If EXE_Mode Then On Error Resume Next
        ' Usage types 1 and 2 both restore SystemData from SaveSystemData. Type 1 also rebuilds
        ' the ambient pressure table arrays in solver units when the table option is active. Any
        ' other usage type restores nothing before the form objects are unloaded.
        Select Case mvarFormUsageType
            Case 1
                Call SystemData.CopyMeFrom(SaveSystemData, CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)
                If SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.UseTable Then
                    SystemData.AmbientPressureTable.SetupArraysInSolverUnits(-1, -1, -1, False, -1)
                End If
            Case 2
                Call SystemData.CopyMeFrom(SaveSystemData, CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)
        End Select
        UnloadFormObjects()
        Cancelled = True
    End Sub

    ''' <summary>
    ''' Opens the mixture form modally to build a new mixture around a fresh, empty Fluid, with this
    ''' control as its owner.
    ''' </summary>
    Private Sub BTN_CreateMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CreateMixture.Click
        Dim TestForm As New CreateMixture_Form
        TestForm.Text = "Create Mixture"
        With TestForm
            .FluidUC = Me
            .EditMode = False 'This is a new mixture
            .Text = "Create Mixture"
            .TempMixFluid = New Fluid
        End With

        Call SetupMixtureForm(TestForm)

        TestForm.ShowDialog()
    End Sub

    Private Sub BTN_EditFluids_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditFluids.Click
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor
        Dim NewLibraryForm As LibraryMgr_Form
        ' After the library manager closes, the available list is reloaded. The fourth argument is
        ' True unless the standard database option is checked.
        NewLibraryForm = New LibraryMgr_Form(LibraryMgr_Form.LibrarySection.Fluids)
        Call NewLibraryForm.ShowDialog(Me)
        If OPT_Database_AFTStandard.Checked Then
            LoadFluidsIntoList(1, LVW_AvailableFluids, False, False)
        Else
            LoadFluidsIntoList(1, LVW_AvailableFluids, False, True)
        End If
    End Sub

    Private Sub BTN_EditMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditMixture.Click
        Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim TestForm As New CreateMixture_Form
        TestForm.FluidUC = Me
        TestForm.Text = "Edit Mixture"
        ' SetupMixtureForm runs before EditMode and SetupEditMixtures, and the trailing
        ' parenthetical is stripped from the selected node's text to give the mixture name. The
        ' cursor is reset before ShowDialog because the modal call blocks.
        Call SetupMixtureForm(TestForm)
        With TestForm
            .EditMode = True
            .TXT_NewMixtureName.Text = RemoveEndParentheticalString(TVW_ProjectFluids.SelectedNode.Text)
            .SetupEditMixtures()
            Cursor.Current = Windows.Forms.Cursors.Default
            .ShowDialog()
        End With
    End Sub
	
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.System_Properties).OpenHelpFile()
    End Sub
	
    Private Sub BTN_LoadFromFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_LoadFromFile.Click
        ' Errors are ignored from here on, so the state of the file dialog is judged afterward
        ' from Err.Number.
        On Error Resume Next
        ' Get an input file to add to current project
        With GlobalDeclarations.FORMMDI.CMDialogOpen
            .Title = "Load Fluids From File"
            .Filter = "Arrow (*.aro)|*.aro|All (*.*)|*.*"
            .DefaultExt = "aro"
            .FileName = "*.aro"
            .ShowDialog()
        End With

        Dim InputFile, ReadString, Heading As String
        Dim FileNum, LineFound, NumFluid, FluidLine As Integer
        Dim NewFluids() As Fluid
        Dim NumMixture, Counter, TotalNumMixtures As Integer
        Dim Msg As String

        ' Error 2 is treated as the user leaving the dialog and is not reported. Any other nonzero
        ' error is reported through CMDialogErrorCheck.
        If Err.Number = 2 Then
            'User exited dialog or an error occurred
        ElseIf Err.Number <> 0 Then
            Msg = "The following error occurred while reading file:" & vbCrLf & vbCrLf & _
            "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            InputFile = FORMMDI.CMDialogOpen.FileName 'File name is returned from the common dialog
            ' If the chosen file does not exist, the handler returns with no message.
            If FileExists(InputFile) Then
                Cursor.Current = Windows.Forms.Cursors.WaitCursor
                FileNum = FreeFile()
                FileOpen(FileNum, InputFile, OpenMode.Input)
            Else
                Exit Sub
            End If
            If EXE_Mode Then On Error Resume Next

            ' Find the heading line marker in the FileNum selected by the user
            Heading = "[FLUID DATA]"
            ' LoadHeadingData sets LineFound to 0 when the file has no [FLUID DATA] heading.
            LoadHeadingData(FileNum, Heading, LineFound, True, False)

            ' Check for any fluid data
            If LineFound = 0 Then
                Cursor.Current = Windows.Forms.Cursors.Default
                Msg = "There is no fluid data in that file."
                Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                FileClose(FileNum)
                Exit Sub
            End If

            ' Get the second line, fluid database source, if Chempak then allow loading the fluid file
            Dim FluidDatabaseSource As Integer = -1
            Heading = "Fluid Database Source"
            GetInputLine(Heading, LineFound, ReadString, InputFile) ' InputFile is used as a CommaLocStr variable here
            ' The source must equal 2. A missing line leaves the value at -1, which fails the same
            ' check.
            If LineFound > 0 Then FluidDatabaseSource = CInteger(ReadString, False)
            If FluidDatabaseSource <> 2 Then
                Cursor.Current = Windows.Forms.Cursors.Default
                Msg = "This file does not contain any Chempak fluids in the base scenario."
                Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                FileClose(FileNum)
                Exit Sub
            End If

            ' Get NumFluids from third line of file
            Heading = "Number of Fluids"
            GetInputLine(Heading, LineFound, ReadString, InputFile)
            If LineFound > 0 Then
                ' A missing "Number of Fluids" line gives 0 fluids, and the handler stops at the
                ' check below.
                NumFluid = CInt(ReadString)
            Else
                NumFluid = 0
            End If

            ' Check if there are fluids in the file
            If NumFluid <= 0 Then
                Cursor.Current = Windows.Forms.Cursors.Default
                Msg = "This file does not contain any Chempak fluids in the base scenario."
                Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                FileClose(FileNum)
                Exit Sub
            End If

            ' Index 0 is unused, so NewFluids(N) holds the fluid read from the "Fluid N" line. For
            ' example, NumFluid 3 reads "Fluid 1" through "Fluid 3" into slots 1 to 3.
            ReDim NewFluids(NumFluid)
            Dim LoadFromFileFormObject As New CopyDataMixture_Form
            With LoadFromFileFormObject
                .LST_LoadMixures.BindStart()
                For Counter = 1 To NumFluid
                    Heading = "Fluid " & CStr(Counter)
                    GetInputLine(Heading, LineFound, ReadString, InputFile)
                    If LineFound > 0 Then
                        NumMixture = 1
                        NewFluids(Counter) = New Fluid
                        NewFluids(Counter).ParseData(ReadString, False, False)
                        ' Only fluids with at least one component in a mixture are listed. Each
                        ' list item stores its array index, so a checked entry can be mapped back
                        ' to NewFluids.
                        If NewFluids(Counter).CPNumFluidsInMixture > 0 Then .LST_LoadMixures.RENVEVIAListAdd(NewFluids(Counter).FluidName, Counter)
                    End If
                Next Counter
                .LST_LoadMixures.BindEnd()
                ' If no mixtures were found, the form is closed, the file is closed and the array
                ' is released before returning.
                If .LST_LoadMixures.Items.Count = 0 Then
                    Cursor.Current = Windows.Forms.Cursors.Default
                    Msg = "This file does not contain any Chempak mixtures in the base scenario."
                    Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    LoadFromFileFormObject.Close()
                    FileClose(FileNum)
                    For Counter = 1 To NumFluid
                        NewFluids(Counter) = Nothing
                    Next Counter
                    NewFluids = Nothing
                    Exit Sub
                Else
                    Cursor.Current = Windows.Forms.Cursors.Default
                    .ShowLoadFromFile(Me)
                    .ShowDialog()
                    If LoadFromFileFormObject.DialogResult = Windows.Forms.DialogResult.OK Then
                        Cursor.Current = Windows.Forms.Cursors.WaitCursor
                        Dim FluidCount As Integer = 0
                        ' Counts the top-level project nodes whose Tag has SysPropFluidType 1, and
                        ' that count is the starting point for numbering the imported mixtures.
                        For Each Node As System.Windows.Forms.TreeNode In TVW_ProjectFluids.Nodes
                            If Node.Parent Is Nothing Then
                                If SysPropFluidType(CStr(Node.Tag)) = 1 Then FluidCount = FluidCount + 1
                            End If
                        Next
                        With LoadFromFileFormObject.LST_LoadMixures
                            Dim Maxindex As Integer
                            Maxindex = (.Items.Count) - 1
                            For Counter = 0 To Maxindex
                                If .GetItemChecked(Counter) Then
                                    FluidLine = CType(LoadFromFileFormObject.LST_LoadMixures.Items(Counter), AFTListItem).Value
                                    If (Not FluidAlreadyInProject(NewFluids(FluidLine).FluidName)) Then
                                        FluidCount = FluidCount + 1
                                        ' Each checked mixture not already in the project gets the
                                        ' next number. For example, with 2 existing type-1 fluids
                                        ' and two new mixtures checked, they become mixtures 3 and
                                        ' 4. A mixture whose name is already present is reported
                                        ' and does not use up a number.
                                        NewFluids(FluidLine).CPMixtureNumber = FluidCount
                                        Call AddFluidToTree(NewFluids(FluidLine))
                                    Else
                                        Cursor.Current = Windows.Forms.Cursors.Default
                                        Msg = NewFluids(FluidLine).FluidName & " is already in the project in the base scenario."
                                        Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                                        Cursor.Current = Windows.Forms.Cursors.WaitCursor
                                    End If
                                End If
                            Next Counter
                        End With
                    End If
                End If
                LoadFromFileFormObject.Close()
            End With
            ' Every path that reaches here closes the file and releases the fluids that were read,
            ' whether or not the dialog returned OK.
            FileClose(FileNum)
            For Counter = 1 To NumFluid
                NewFluids(Counter) = Nothing
            Next Counter
            NewFluids = Nothing
            Cursor.Current = Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If EXE_Mode Then On Error Resume Next

        Cancelled = False
        ' The steps must run in this order. Validation comes first, then ClearOutputWindows, which
        ' can stop the save by setting DataOptionsChanged. Next comes TransferSystemData, which
        ' can set Cancelled, and only after that are source junctions, checklist status and save
        ' flags updated.
        If DataOnCloseOK() = False Then Exit Sub

        Dim DataOptionsChanged As Boolean
        Call ClearOutputWindows(False, True, True, DataOptionsChanged, True)
        If DataOptionsChanged Then Exit Sub

        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Call TransferSystemData(SystemPropertiesDataBlock.All, False)
        If Cancelled Then Exit Sub
        Call ChangeAllSourceJunctions()

        'Make sure fluid is all defined
        FORMMDI.CheckList_Status(2) = IsFluidAllDefined()

        ' When the model data window is active, its list is refreshed now; otherwise the workspace
        ' is flagged as changed.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            Call FillGeneralList()
        Else
            WorkspaceChangeFlag = True
        End If
        ' Marks the model as unsaved without asking for existing output to be erased.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        Call UnloadFormObjects()
        Cursor.Current = Windows.Forms.Cursors.Default
    End Sub
	
	Friend Function DataOnCloseOK() As Boolean
        If EXE_Mode Then On Error Resume Next

		DataOnCloseOK = True
		' CloseFormFlag is set to True here and read again after the checks, so anything that
		' clears it in between makes the function return False.
		CloseFormFlag = True
		
		Dim ErrorExists As Boolean = False
		
        ' Each check may set the shared ErrorExists, so one failing field makes the function
        ' return False even when later fields pass.
        Call CheckSpecWinPressure(TXT_AtmosphericPressure, CMB_AtmosphericPressureUnits, "Atmospheric Pressure", ErrorExists, True)
        Call CheckSpecWinPressure(TXT_STPPressure, CMB_STPPressureUnits, "Pressure", ErrorExists, True)
        Call CheckSpecWinTemperature(TXT_STPTemperature, CMB_STPTemperatureUnits, ErrorExists, True, "")
		
        ' The current turbulent entry is converted and passed into the laminar check, so the
        ' laminar value is validated against what is typed in the turbulent box.
        Call CheckParameterMagnitude(TXT_Laminar, "Laminar Reynolds Number", 0, 1, CSingle(TXT_Turbulent.Text, False, False), 1, ErrorExists, False, True, "")
        Call CheckParameterMagnitude(TXT_Turbulent, "Turbulent Reynolds Number", 0, 1, 1, 2, ErrorExists, False, True, "")
        Call CheckParameterMagnitude(TXT_SpecificHeatRatio, "Specific Heat Ratio", 1, 1, 1, 2, ErrorExists, False, True, "")
        Call CheckParameterMagnitude(TXT_Z, "Compressibility Factor (Z)", 0, 1, 1, 2, ErrorExists, False, True, "")

        If (CloseFormFlag = False) Then ErrorExists = True
        If ErrorExists Then
            DataOnCloseOK = False
            Exit Function
        End If
	End Function
	
    Private Function GetAliasName(ByRef FullFluidName As String) As String
        Dim Counter As Integer
        Dim FoundMatch As Boolean = False

        ' Linear search over entries 1 to NumFluidAlias. The first name that matches without
        ' regard to case returns the alias at the same index. No match, or a NumFluidAlias of 0,
        ' returns the full name itself.
        For Counter = 1 To NumFluidAlias
            If CPFluidName(Counter) = FullFluidName Then
                FoundMatch = True
                Exit For
            End If
        Next Counter

        If FoundMatch Then
            GetAliasName = CPFluidNameAlias(Counter)
        Else
            GetAliasName = FullFluidName
        End If
    End Function

    Private Sub BTN_ResetAlias_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ResetAlias.Click
        With TXT_Alias
            ' TXT_Alias.Tag holds the value to restore. It is written back to the box and passed
            ' to SetAliasName, but only while the box is enabled.
            If .Enabled Then
                .Text = CType(.Tag, String)
                SetAliasName(.Tag, .Text)
            End If
        End With
    End Sub

End Class
