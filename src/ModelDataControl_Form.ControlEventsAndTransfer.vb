' Event handlers and transfer logic for a preferences dialog that chooses which pipes, junctions
' and input parameters appear in model data and how that data is coloured and formatted. The form
' reads its state from MDPref, PipeObj, JctObj, GeneralPipeDataObj and AllJctTypeObj on Load, and
' lets the user edit it through the controls. Transfer_ModelData writes the controls back into
' those objects. ActiveJctType records which junction type the parameter list currently shows, so
' that type's checks are saved before the list is refilled. ResetDBFlag and the CHK_DB tag decide
' whether settings are reloaded from a library before they are written back.
#Region "Imports"

Imports DevExpress.XtraLayout
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Imports System.Text

#End Region

Partial Friend Class ModelDataControl_Form
    Inherits System.Windows.Forms.Form

#Region "Control Events"

    '-----------------------------------------------------------------------------------------------
    Private Sub BTN_SelectSpecialPipes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialPipes.Click

        Dim CoP1Indx As Integer
        Dim I As Integer
        Dim CIndexX As Integer
        Dim SpecialForm As SelectSpecial_Form

        ' The wait cursor covers building and pre-checking the sub-form; it is set back to the
        ' default just before the modal dialog opens.
        System.Windows.Forms.Cursor.Current = windows.Forms.Cursors.WaitCursor
        SpecialForm = New SelectSpecial_Form(False)
        With SpecialForm

            .AllowOnlyObjType = 2
            ' Items are matched by their stored Value rather than by list position, because the
            ' two lists can hold different items in a different order. For example, if sub-form
            ' item 3 holds value 17 and value 17 sits at position 5 here, item 3 copies position
            ' 5's check. A value missing from this form's list gives a negative index, and the
            ' item is unchecked.
            For I = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1


                CoP1Indx = .LST_ShowPipes.RENVEVIAList(I).Value

                CIndexX = Me.LST_ShowPipes.RENVEVIAListGetIndex(CoP1Indx)
                If Not CIndexX < 0 Then

                    If Not Me.LST_ShowPipes.GetItemChecked(CIndexX) Then
                        .LST_ShowPipes.SetItemChecked(I, False)
                    Else
                        .LST_ShowPipes.SetItemChecked(I, True)
                    End If
                Else
                    Call .LST_ShowPipes.SetItemChecked(I, False)
                End If

            Next I

            System.Windows.Forms.Cursor.Current = windows.Forms.Cursors.Default
            Call .ShowDialog()
            ' On cancel this form's list is left untouched; the sub-form is disposed on both the
            ' cancel path and the normal path.
            If FormWasCancelled(SpecialForm) Then

                Call SpecialForm.Dispose()
                Exit Sub

            End If

            ' The list is hidden while every item's check is reassigned, so it is not redrawn item
            ' by item, and is shown again after the loop.
            Me.LST_ShowPipes.Visible = False
            ' The copy back is also matched by value, in the reverse direction: any pipe this list
            ' holds that the sub-form list lacks ends up unchecked.
            For I = 0 To Me.LST_ShowPipes.RENVEVIAList.Count - 1

                CoP1Indx = Me.LST_ShowPipes.RENVEVIAList(I).Value

                CIndexX = .LST_ShowPipes.RENVEVIAListGetIndex(CoP1Indx)
                If Not CIndexX < 0 Then

                    If .LST_ShowPipes.GetItemChecked(CIndexX) Then
                        Me.LST_ShowPipes.SetItemChecked(I, True)
                    Else
                        Me.LST_ShowPipes.SetItemChecked(I, False)
                    End If

                Else
                    Me.LST_ShowPipes.SetItemChecked(I, False)
                End If

            Next I

            Me.LST_ShowPipes.Visible = True
            
        End With
        Call SpecialForm.Dispose()

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub BTN_SetCommon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetCommon.Click

        Dim I As Integer
        Dim JV_Indx As Integer
        Dim Kount As Integer
        Dim C As Boolean

        ' With no active junction type, which is the case when no types were loaded, there is
        ' nothing to copy from.
        If ActiveJctType <= 0 Then Exit Sub

        With Me.LST_JctInputs

            ' Copies the checked state of the common entries to every junction type from 1 to 29
            ' that is valid for the application. Common entries are positions 0 through
            ' JctSpecificStart and those after JctSpecificEnd. For example, with JctSpecificStart
            ' 4, JctSpecificEnd 9 and 15 items, positions 0–4 and 10–14 are copied and 5–9 are
            ' left alone. The parameter is addressed by the item's Value, so reordering the list
            ' does not change which parameter is set.
            For I = 0 To JctSpecificStart

                JV_Indx = Me.LST_JctInputs.RENVEVIAList(I).Value
                C = .GetItemChecked(I)

                For Kount = 1 To 29

                    If IsJctTypeValidForApp(Kount) Then
                        Call AllJctTypeObj.SetMDParam(Kount, JV_Indx, C, appNumbers.appNumberCurrent, 0.0F)
                    End If

                Next Kount

            Next I

            For I = JctSpecificEnd + 1 To Me.LST_JctInputs.RENVEVIAList.Count - 1

                JV_Indx = Me.LST_JctInputs.RENVEVIAList(I).Value
                C = .GetItemChecked(I)

                For Kount = 1 To 29
                    If IsJctTypeValidForApp(Kount) Then Call AllJctTypeObj.SetMDParam(Kount, JV_Indx, C, appNumbers.appNumberCurrent, 0.0F)
                Next Kount

            Next I

        End With

    End Sub

    Private Sub CHK_DB_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_DB.CheckStateChanged

        ' Marks that the user changed the library box. Transfer_ModelData then reloads from the
        ' library if the box ends up checked.
        ResetDBFlag = -1

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub CHK_ShowPipeElev_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ShowPipeElev.CheckStateChanged

        Dim Indx As Integer
        Dim CheckState As Boolean

        ' When checked, the elevation frame is enabled and one of the three options is guaranteed
        ' to be selected, with intermediate-only as the default if none is.
        If CHK_ShowPipeElev.CheckState = System.Windows.Forms.CheckState.Checked Then

            EnableControlsInContainer(Me, FRM_PipeElevations, True, False, True)
            If OPT_ShowPipeElev_IntermediateOnly.Checked Then
                Indx = 0
            ElseIf OPT_ShowPipeElev_NonHorizontalOnly.Checked Then
                Indx = 1
            ElseIf OPT_ShowPipeElev_All.Checked Then
                Indx = 2
            Else
                Indx = -1
            End If
            If Indx = -1 Then
                OPT_ShowPipeElev_IntermediateOnly.Checked = True
            End If
        Else
            CheckState = False
            Call EnableControlsInContainer(Me, FRM_PipeElevations, CheckState, False, True)
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub CMB_DataChangeType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DataChangeType.SelectedIndexChanged

        Call SetDataChangeGrid()

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub CMB_JunctionTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_JunctionTypes.SelectedIndexChanged

        Dim Jct_Indx As Integer

        ' Saves the list's checks into the type being left before the list is refilled; otherwise
        ' edits to that type would be lost. ActiveJctType of 0 or less means nothing has been
        ' shown yet, so nothing is saved.
        If Not ActiveJctType <= 0 Then
            Call TransferJctMDParams(ActiveJctType)
        End If

        Jct_Indx = CMB_JunctionTypes.SelectedItem.value
        ActiveJctType = Jct_Indx
        ' Refills the parameter list for the new type. It passes the same JctSpecificStart and
        ' JctSpecificEnd fields that bound the common ranges in BTN_SetCommon_Click.
        Call AllJctTypeObj.FillMDSelection(LST_JctInputs, Jct_Indx, JctSpecificStart, JctSpecificEnd)

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub InputPreferenceForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Keys.Shift, Control and Alt occupy bits 0x10000, 0x20000 and 0x40000, so the division
        ' yields the modifier bits in the low positions; for example, Ctrl+Alt gives 6.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim Title As String
        Dim IndexX As Integer

        ' In EXE_Mode any run-time error in the rest of this handler is ignored.
        If EXE_Mode Then
            On Error Resume Next
        End If

        'Trap the Help Key
        If (eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K) Then
            Exit Sub
        ElseIf (eventArgs.Modifiers = (Keys.Control Or Keys.Alt) And eventArgs.KeyCode = Keys.Up) Then
            With LST_PipeInputs
                If Not .SelectedIndex <= 0 Then
                    Title = Me.LST_PipeInputs.RENVEVIAListSelectedNameText
                    IndexX = Me.LST_PipeInputs.RENVEVIAListSelectedValue
                    .RENVEVIAList.RemoveAt(.SelectedIndex)
                    .RENVEVIAListInsert(.SelectedIndex, Title, IndexX)
                    .SelectedIndex = .SelectedIndex
                    KeyCode = 0
                End If
            End With

            With LST_JctInputs
                If Not .SelectedIndex <= 0 Then
                    Title = Me.LST_JctInputs.RENVEVIAListSelectedNameText
                    IndexX = Me.LST_JctInputs.RENVEVIAListSelectedValue
                    .RENVEVIAList.RemoveAt(.SelectedIndex)
                    .RENVEVIAListInsert(.SelectedIndex, Title, IndexX)
                    .SelectedIndex = .SelectedIndex
                    KeyCode = 0
                End If
            End With
        ElseIf (eventArgs.Modifiers = (Keys.Control Or Keys.Alt) And eventArgs.KeyCode = Keys.Down) Then
            With LST_PipeInputs
                If (.SelectedIndex >= 0) And (.SelectedIndex < .RENVEVIAList.Count - 2) Then
                    Title = Me.LST_PipeInputs.RENVEVIAListSelectedNameText
                    IndexX = Me.LST_PipeInputs.RENVEVIAListSelectedValue
                    .RENVEVIAList.RemoveAt(.SelectedIndex)
                    .RENVEVIAListInsert(.SelectedIndex + 2, Title, IndexX)
                    .SelectedIndex = .SelectedIndex + 2
                    KeyCode = 0
                End If
            End With

            With LST_JctInputs
                If (.SelectedIndex >= 0) And (.SelectedIndex < .RENVEVIAList.Count - 2) Then
                    Title = Me.LST_JctInputs.RENVEVIAListSelectedNameText
                    IndexX = Me.LST_JctInputs.RENVEVIAListSelectedValue
                    .RENVEVIAList.RemoveAt(.SelectedIndex)
                    .RENVEVIAListInsert(.SelectedIndex + 2, Title, IndexX)
                    .SelectedIndex = .SelectedIndex + 2
                    KeyCode = 0
                End If
            End With
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 is routed to the Help button's handler.
            Call BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub InputPreferenceForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim DBOption As Integer
        Dim DBIndex As Integer
        ' The form stays hidden while it is populated and is shown only at the end of Load.
        Me.Visible = False
        If EXE_Mode Then
            On Error Resume Next
        End If

        Call SetFonts(Me)

        Cancelled = False
        ' MDPref is stored in SaveMDPrefStructure before any control handler or Transfer_ModelData
        ' touches it.
        SaveMDPrefStructure = MDPref
        If Not RENVEVIAComboBoxesInitialized Then

        End If

        If Not RENVEVIAListBoxesInitialized Then
            Me.ForeColor = System.Drawing.SystemColors.WindowText
        End If

        Call ArrangeForm()
        Call CenterForm(Me)

        TAB_Input.SelectedIndex = 0
        Me.BTN_AppDefaults.Text = String.Concat(AppName.Trim, " Default")

        Call AllJctTypeObj.MakeTempMDSettings(0)
        Call GeneralPipeDataObj.MakeTempMDSettings()

        ' Starting at 0 means the handler call below has no previous type to save. Calling the
        ' handler directly fills the list even when SelectedIndex was already 0 and no change
        ' event fires.
        ActiveJctType = 0
        Call LoadJctTypes(Me.CMB_JunctionTypes, False, False, False)
        With CMB_JunctionTypes
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = 0
                Call CMB_JunctionTypes_SelectedIndexChanged(CMB_JunctionTypes, New System.EventArgs())
            Else
                ' With no junction types, the combo is disabled and the parameter list is emptied
                ' by an empty BindStart/BindEnd pair and then disabled.
                .Enabled = False
                LST_JctInputs.BindStart()
                LST_JctInputs.BindEnd()
                LST_JctInputs.Enabled = False
            End If

        End With

        Call GeneralPipeDataObj.FillMDSelection(Me.LST_PipeInputs)

        ' The saved ShowJctConnectors setting decides whether the pipe list is loaded with all
        ' pipes or only normal pipes.
        If MDPref.ShowJctConnectors Then
            Me.CHK_ShowJctConnectors.Checked = True
            Call LoadPipesIntoList(Me.LST_ShowPipes, False, False, False, pipeListLoadType.All, -1)
        Else
            Me.CHK_ShowJctConnectors.Checked = False
            Call LoadPipesIntoList(Me.LST_ShowPipes, False, False, False, pipeListLoadType.NormalPipes, -1)
        End If
        ' Checks come from each object's ShowInModelData; ClearSelected then removes the highlight
        ' but keeps the checks.
        Call SelectPipes()
        Me.LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
        Me.LST_ShowPipes.ClearSelected()

        Call LoadJctsIntoList(Me.LST_ShowJcts, 0, False, 0, False, False, True, True, -1)
        Call SelectJcts()
        Me.LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        Me.LST_ShowJcts.ClearSelected()

        ' The order of these four entries defines the stored values, because Transfer_ModelData
        ' saves SelectedIndex. No Highlight is 0, Color is 1, Border is 2 and Color and Border is
        ' 3.
        With CMB_DataChangeType
            .BindStart()
            Call .RENVEVIAListAdd("No Highlight", -1)
            Call .RENVEVIAListAdd("Color", -1)
            Call .RENVEVIAListAdd("Border", -1)
            Call .RENVEVIAListAdd("Color and Border", -1)
            .BindEnd()
        End With

        Call LoadMDFormat()

        ' DBOption 0 disables the library box. Option 1 shows the library as in use (checked), and
        ' option 2 shows it as available but unchecked. The Tag keeps DBIndex as text, and later
        ' code reads it back with CInteger.
        Call GetDBDefault(9, DBOption, DBIndex)
        Select Case DBOption
            Case 0
                CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CHK_DB.Enabled = False
            Case 1
                CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked
                CHK_DB.Enabled = True
                CHK_DB.Text = "&Library: " & DatabaseObj(DBIndex).Description
                CHK_DB.Tag = ToSTR(DBIndex)
            Case 2
                CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CHK_DB.Enabled = True
                CHK_DB.Text = "&Library: " & DatabaseObj(DBIndex).Description
                CHK_DB.Tag = ToSTR(DBIndex)
        End Select
        ' Assigning CheckState above raises CHK_DB_CheckStateChanged whenever the state actually
        ' changes, which sets ResetDBFlag to -1. Resetting it here means only a change made by the
        ' user triggers a library reload on transfer.
        ResetDBFlag = 0

        Call SizeGridGeneric(GRD_DataChangeFormat, 10, 0, False, False)
        Call SizeGridGeneric(Me.GRD_ScenarioColors, 10, 0, False, False)

        ' At ComplexityLevel 100 or above, the load and save buttons and the library box are
        ' hidden.
        If Not ComplexityLevel < 100 Then
            BTN_LoadControlFormat.Visible = False
            BTN_SaveControlFormat.Visible = False
            CHK_DB.Visible = False
        End If

        System.Windows.Forms.Cursor.Current = windows.Forms.Cursors.Default
        Me.Visible = True

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub GRD_ScenarioColors_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScenarioColors.BeforeEdit

        ' Only column 1 below the header row can be edited. Its ComboList of "..." shows an
        ' ellipsis button whose click opens the colour change; every other cell has its edit
        ' cancelled.
        If eventArgs.Col = 1 And Not eventArgs.Row = 0 Then
            Me.GRD_ScenarioColors.ComboList = "..."
        Else
            Me.GRD_ScenarioColors.ComboList = ""
            eventArgs.Cancel = True
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub GRD_ScenarioColors_BeforeMouseDown(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_ScenarioColors.BeforeMouseDown

        With GRD_ScenarioColors

            ' The mouse Y is kept so that the DoubleClick handler can ignore double-clicks that
            ' land in the header row.
            TopCoord = eventArgs.Y
            If eventArgs.X < .ColWidth(0) Then

                .HighLight = HighLightEnum.Never

                .FocusRect = FocusRectEnum.Light

            Else

                .HighLight = HighLightEnum.Never
                .FocusRect = FocusRectEnum.Light

            End If

        End With

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub GRD_ScenarioColors_CellButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScenarioColors.CellButtonClick

        If eventArgs.Col = 1 Then
            Call BTN_ChangeColor_Click(BTN_ChangeColor, New System.EventArgs())
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub GRD_ScenarioColors_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_ScenarioColors.DoubleClick

        With GRD_ScenarioColors

            ' Double-clicks on row 0, or at a Y within the header height, are ignored.
            If .Row = 0 Then Exit Sub
            If TopCoord < .RowHeight(0) Then Exit Sub

            ' Focus moves off the colour column to column 0, and the row is highlighted, before
            ' the colour change runs.
            If .Col = 1 Then

                .Col = 0
                .Select(.Row, .Col)

            End If
            .HighLight = HighLightEnum.Always
            .FocusRect = FocusRectEnum.None

        End With

        Call BTN_ChangeColor_Click(BTN_ChangeColor, New System.EventArgs())

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub LST_JctInputs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_JctInputs.SelectedIndexChanged

        ' Any change to the parameter list unchecks the library box. The change also raises the
        ' CheckState handler, so Transfer_ModelData records the library as unused instead of
        ' reloading it over the user's edits.
        If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.LBL_JctParamCount.Text = BuildSelectedItemCountDescription(LST_JctInputs, 0, "Selected:")

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub LST_PipeInputs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_PipeInputs.SelectedIndexChanged

        If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.LBL_PipeParamCount.Text = BuildSelectedItemCountDescription(LST_PipeInputs, 0, "Selected:")

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub BTN_LoadControlFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LoadControlFormat.Click

        Dim Msg As String
        Dim ReadText As String = Nothing
        Dim ReadFlag As Integer
        Dim Found As Integer = 0
        Dim FileNum As Integer
        Dim FileName As String
        Dim DBIndex As Integer
        Dim UseDB As Boolean = False
        Dim Result As System.Windows.Forms.DialogResult
        Dim ErrText As StringBuilder
        Dim SectionHeader As String

        ' The library file is used only when the box is both enabled and checked; otherwise the
        ' user picks a file.
        If CHK_DB.Enabled Then
            If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then UseDB = True
        End If

        If Not UseDB Then

            Result = DisplayOpenFileDialog("Recall Model Data Preferences", "Data (*.dat)|*.dat|All (*.*)|*.*", ".dat", "*.dat", Me, Nothing)
            If Not Result = System.Windows.Forms.DialogResult.OK Then Exit Sub

            If Err.Number <> 0 Then
                ErrText = New StringBuilder
                ErrText.AppendLine("The following error occurred while reading file:")
                ErrText.AppendLine()
                ErrText.Append(" "c, 6).Append(CMDialogErrorCheck(Err.Number))
                Msg = ErrText.ToString
                Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

            ' The chosen name is taken from FORMMDI.CMDialogOpen, not from the dialog result.
            FileName = FORMMDI.CMDialogOpen.FileName
        Else
            DBIndex = CInteger(CStr(CHK_DB.Tag), False)
            FileName = DatabaseObj(DBIndex).CheckDBFileName()
        End If

        ' A missing file, from either source, ends the load without a message.
        If FileExists(FileName) Then
            System.Windows.Forms.Cursor.Current = windows.Forms.Cursors.WaitCursor
            FileNum = FreeFile()
            FileOpen(FileNum, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)
        Else
            Exit Sub
        End If

        ' The section header always comes from DatabaseObj(1) with section 9, whichever library
        ' index supplied the file. Found stays 0 when the header is not in the file.
        SectionHeader = DatabaseObj(1).GetDBSectionHeader(9, False)
        Call LoadHeadingData(FileNum, SectionHeader, Found, False, False)

        If Found = 0 Then
            FileClose(FileNum)
            Msg = "The specified file does not contain Model Data Preferences"
            Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            ReadFlag = 0
            ' MDPrefRead is called while the file is still open; the file is closed only after it
            ' returns.
            Call MDPrefRead(ReadFlag, ReadText, appNumbers.appNumberCurrent, 0.0F)
            FileClose(FileNum)

            ' The lists are rebuilt from the newly read settings. ActiveJctType is zeroed first so
            ' the handler does not save the old list's checks over the values just loaded.
            Call GeneralPipeDataObj.FillMDSelection(LST_PipeInputs)
            ActiveJctType = 0
            Call CMB_JunctionTypes_SelectedIndexChanged(CMB_JunctionTypes, New System.EventArgs())
            Call LoadMDFormat()

            System.Windows.Forms.Cursor.Current = windows.Forms.Cursors.Default
            With BTN_OK
                If .Visible And .Enabled Then .Focus()
            End With
        End If

    End Sub

#End Region

#Region "Form Subs"

    '-----------------------------------------------------------------------------------------------
    Private Sub SelectJcts()

        Dim CIndexX As Integer
        Dim I As Integer

        For I = 0 To Me.LST_ShowJcts.RENVEVIAList.Count - 1

            CIndexX = Me.LST_ShowJcts.RENVEVIAList(I).Value

            ' Any nonzero ShowInModelData counts as shown.
            Me.LST_ShowJcts.SetItemChecked(I, Not JctObj(CIndexX).ShowInModelData = 0)

        Next I

    End Sub

    '-----------------------------------------------------------------------------------------------
    Private Sub SelectPipes()

        Dim I As Integer
        Dim CIndexX As Integer

        For I = 0 To Me.LST_ShowPipes.RENVEVIAList.Count - 1

            CIndexX = Me.LST_ShowPipes.RENVEVIAList(I).Value
            Me.LST_ShowPipes.SetItemChecked(I, Not PipeObj(CIndexX).ShowInModelData = 0)

        Next I

    End Sub

    '----------------------------------------------------------------------------------------------
    Private Sub Transfer_ModelData()

        Dim Kount As Integer
        Dim Jct_Indx As Integer
        Dim Pipe_Indx As Integer
        Dim DB As Integer
        Dim DBIndex As Integer

        ' If the library box is checked and either the library default is 2 or the user toggled
        ' the box, settings are first reloaded from the library, which refills the lists the code
        ' below reads. The library setting is then stored as 1 when checked and 2 when unchecked,
        ' the same meanings Load uses for DBOption.
        Call GetDBDefault(9, DB, DBIndex)
        If Me.CHK_DB.Enabled Then
            If Me.CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then
                If DB = 2 Or Me.ResetDBFlag = -1 Then
                    Call BTN_LoadControlFormat_Click(BTN_LoadControlFormat, New System.EventArgs())
                End If
                DatabaseObj(CInteger(CStr(CHK_DB.Tag), False))(9) = 1
            Else
                DatabaseObj(CInteger(CStr(CHK_DB.Tag), False))(9) = 2
            End If
        End If

        ' Only the currently selected junction type is transferred here; other types were saved
        ' when the user switched away from them.
        Call TransferPipeMDParams()
        If Me.CMB_JunctionTypes.RENVEVIAList.Count > 0 Then
            If Not CMB_JunctionTypes.SelectedIndex <= -1 Then
                Jct_Indx = Me.CMB_JunctionTypes.SelectedItem.Value
                Call TransferJctMDParams(Jct_Indx)
            End If
        End If

        For Kount = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
            Pipe_Indx = Me.LST_ShowPipes.RENVEVIAList.Item(Kount).Value
            ' CInt of a Boolean gives -1 for True and 0 for False, so shown items store -1.
            ' SelectPipes and SelectJcts treat any nonzero value as shown.
            PipeObj(Pipe_Indx).ShowInModelData = CInt(Me.LST_ShowPipes.GetItemChecked(Kount))
        Next Kount

        For Kount = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
            Jct_Indx = Me.LST_ShowJcts.RENVEVIAList.Item(Kount).Value
            JctObj(Jct_Indx).ShowInModelData = CInt(LST_ShowJcts.GetItemChecked(Kount))
        Next Kount

        ' If neither option is checked, MDDisplayType keeps its previous value.
        If OPT_DisplayType_CurrentScenario.Checked Then
            MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeCurrentOnly
        ElseIf OPT_DisplayType_AllAncestors.Checked Then
            MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors
        End If

        With GRD_ScenarioColors
            ' Row 0 is the header, so the count is Rows - 1. ReDim uses that count as the upper
            ' bound and the colours fill indexes 1 through the count. For example, 4 rows give 3
            ' colours in ScenarioColors(1) to (3).
            MDPref.NumScenarioColors = .Rows - 1
            ReDim MDPref.ScenarioColors(MDPref.NumScenarioColors)

            For Kount = 1 To .Rows - 1
                MDPref.ScenarioColors(Kount) = CType(.RowData(Kount), System.Drawing.Color)
            Next
        End With

        ' In black-and-white mode only the flag is set, and the previous header colours are kept.
        ' Otherwise both header and fixed-column colours take the sample box's BackColor.
        If Me.OPT_GridHeaderBW.Checked Then
            MDPref.ShowGridsBW = True
        Else
            MDPref.ShowGridsBW = False
            MDPref.HeaderColor = TXT_GridHeaderColor.BackColor
            MDPref.FixedColColor = TXT_GridHeaderColor.BackColor
        End If

        ' Values 0–3 follow the entry order built in Load, and -1 is stored when nothing is
        ' selected.
        MDPref.DataChangeType = CMB_DataChangeType.SelectedIndex
        MDPref.DataChangeColor = TempChangeColor

        ' PipeElevStyle is 0 when off and 1, 2 or 3 for the three options. If the box is checked
        ' with no option selected, the previous value is kept.
        If CHK_ShowPipeElev.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            MDPref.PipeElevStyle = 0
        Else
            If OPT_ShowPipeElev_IntermediateOnly.Checked Then
                MDPref.PipeElevStyle = 1
            ElseIf OPT_ShowPipeElev_NonHorizontalOnly.Checked Then
                MDPref.PipeElevStyle = 2
            ElseIf OPT_ShowPipeElev_All.Checked Then
                MDPref.PipeElevStyle = 3
            End If
        End If

        If CHK_ShowJctRawData.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            MDPref.ShowJctRawData = 0
        Else
            MDPref.ShowJctRawData = 1
        End If

        If CHK_ShowDesignAlerts.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            MDPref.ShowDesignAlerts = 0
        Else
            MDPref.ShowDesignAlerts = 1
        End If

        ' ShowForceSets is always written as 0; ArrangeForm hides its checkbox.
        MDPref.ShowForceSets = 0
        If Me.CHK_BillOfMaterials.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            MDPref.IncludeBillOfMaterials = 0
        Else
            MDPref.IncludeBillOfMaterials = 1
        End If

        If Me.CHK_ShowJctConnectors.CheckState = System.Windows.Forms.CheckState.Checked Then
            MDPref.ShowJctConnectors = True
        Else
            MDPref.ShowJctConnectors = False
        End If

    End Sub

    ''' <summary>
    ''' Applies the shared form styles, hides the force-set checkbox and moves the bill-of-materials
    ''' checkbox up into its place.
    ''' </summary>
    Friend Sub ArrangeForm()

        Call SetFormStyles(Me, 0)

        With Me

            .CHK_ShowForceSets.Visible = False

            .CHK_BillOfMaterials.Top = Me.CHK_ShowForceSets.Top

        End With

    End Sub

#End Region

End Class
