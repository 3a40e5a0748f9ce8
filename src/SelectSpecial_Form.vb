' Lets the user tick pipes and junctions in two checked lists by choosing a criterion, and reports
' OK or Cancel through DialogResult. The Load handler fills the top selection-type combo. Each
' change there reconfigures the sub-type combo, the From/To range boxes, the note search box and
' CMB_Units, which is reused as a unit, group, material, level or design-requirement picker. The
' Select and Deselect buttons call SelectObjects, which reads those controls and then checks or
' unchecks every matching list item. LoadFlag, LayerID and the pipe-list load type are shared
' between handlers, and AllowOnlyObjType limits the form to pipes, junctions or both.
Imports System.Windows.Forms
Imports System.Drawing

Friend Class SelectSpecial_Form
	Inherits System.Windows.Forms.Form
    Friend RENVEVIAComboBoxesInitialized As Boolean = False
    Friend RENVEVIAListBoxesInitialized As Boolean = False
    ''' <summary>
    ''' Reset to False by the Load handler; the OK and Cancel buttons report their outcome through
    ''' DialogResult rather than through this field.
    ''' </summary>
    Friend Cancelled As Boolean
    ''' <summary>
    ''' Backing value for AllowOnlyObjType: 0 allows pipes and junctions, 1 junctions only and 2
    ''' pipes only, as the setter below applies them.
    ''' </summary>
    Private mvarAllowOnlyObjType As Integer
    Private NumBasisPipeFound As Integer
    Private BasisPipeIndexes() As Integer
    Private fromWrokspace As Boolean = False
    ''' <summary>
    ''' Set only when the Undefined criterion is chosen; the next selection-type change passes it to
    ''' reloadPipeList and then clears it.
    ''' </summary>
    Private mustReloadPipeList As Boolean = False
    ''' <summary>
    ''' Records which kind of pipe list the current criterion wants, and reloadPipeList compares
    ''' requests against it. Zero-Length Connectors is the only criterion here that sets a value
    ''' other than All.
    ''' </summary>
    Private currentPipeListLoadType As Pipe_Mod.pipeListLoadType = pipeListLoadType.All
    ''' <summary>
    ''' Layer filter passed to every list load. It starts at -1 and is overwritten by SelectObjects
    ''' when the On Layer criterion is applied, so later reloads of either list in this form use the
    ''' chosen layer.
    ''' </summary>
    Friend LayerID As Integer = -1
    ''' <summary>
    ''' Each list box gets an empty BindStart/BindEnd pair as soon as the designer controls exist;
    ''' the constructor argument is only stored.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New(Optional ByVal fromWrkSpc As Boolean = False)
        MyBase.New()
        '     This call is required by the Windows Form Designer.
        InitializeComponent()
        '     Add any initialization after the InitializeComponent() call
        LST_ShowJcts.BindStart()
        LST_ShowPipes.BindStart()
        LST_ShowJcts.BindEnd()
        LST_ShowPipes.BindEnd()
        fromWrokspace = fromWrkSpc

    End Sub
    ''' <summary>
    ''' True while a handler is filling CMB_SubSelectionType. The sub-type change handler and the
    ''' two ...IntoListAndSelect helpers skip their work while it is set, so the change events
    ''' raised by adding items do not run selection logic on a half-filled combo.
    ''' </summary>
    Private LoadFlag As Boolean
    ''' <summary>
    ''' The values are stored as item values in CMB_SelectionType. SelectObjects matches them both
    ''' through these names and through bare numbers in its object loops (for example Case 10 for
    ''' pipe output and Case 11 for junction output), so renumbering an entry also means changing
    ''' those literals.
    ''' </summary>
    Private Enum selectiontypeEnum
        selectiontypeWorkspace = 0
        selectiontypeModelOpen = 1
        selectiontypeModelClosed = 2
        selectiontypeSpecialCond = 3
        selectiontypeNumberRange = 4
        selectiontypeJctType = 5
        selectiontypeBookmarks = 6
        selectiontypePipeInputProps = 7
        selectiontypeJctInputProps = 8
        selectiontypeGroups = 9
        selectiontypePipeOutputProps = 10
        selectiontypeJctOutputProps = 11
        selectiontypeOptimization = 12
        selectiontypeUndefined = 13
        selectionTypeColoredPipes = 14
        selectiontypeUsedasGoalorVar = 15
        selectiontypeVariableFluidProperties = 16
        selectiontypeTransientDataExists = 17
        selectiontypeCommonSizeGroups = 18
        selectiontypeForceSet = 19
        selectiontypeNotes = 20
        selectiontypeJctConnectors = 21
        selectiontypeOnLayer = 22
    End Enum
    ''' <summary>
    ''' Values follow the parent selection type: 701 to 704 sit under Pipe Input Properties (7) and
    ''' 1201 to 1208 under Sizing Parameters (12), that is, the parent value times 100 plus a
    ''' position. SelectObjects matches 701 to 704 as bare numbers. subselectionPipeLinking (703) is
    ''' also offered under Sizing Parameters.
    ''' </summary>
    Private Enum subselectiontypeEnum
        subselectionPipeID = 701
        subselectionPipeLength = 702
        subselectionPipeLinking = 703
        subselectionPipeMaterial = 704
        subselectionOptLevel = 1201
        subselectionPipeConstraints = 1204
        subselectionPumpConstraints = 1205
        subselectionCVConstraints = 1206
        subselectionGenJctConstraints = 1207
        subselectionPipeRangeSets = 1208
    End Enum
    ''' <summary>
    ''' Continues the numbering one level down: 1201 (Sizing Level) times 100 plus 1 to 3 gives
    ''' 120101 to 120103, the item values placed in CMB_Units when a sizing level is chosen.
    ''' </summary>
    Private Enum level3subselectiontypeEnum
        level3subselectionOptNotOptimized = 120101
        level3subselectionOptCostOnly = 120102
        level3subselectionOptInObjective = 120103
        level3subselectionNotInGroup = 120104
    End Enum
    ''' <summary>
    ''' F1 opens help by calling the Help button handler directly. Shift holds KeyData
    ''' integer-divided by &amp;H10000, which moves the modifier bits of the key data down into the
    ''' low word.
    ''' </summary>
    Private Sub SelectSpecialForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

            Dim KeyCode As Integer = eventArgs.KeyCode
            Dim Shift As Integer = eventArgs.KeyData \ &H10000

            If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            ElseIf KeyCode = Keys.F1 Then 'Help
                BTN_Help_Click(BTN_Help, New System.EventArgs())
            End If
    End Sub

    ''' <summary>
    ''' Setting this enables or disables the four Select/Deselect buttons, loads the allowed lists
    ''' and disables the frame of the other list. Any value other than 0, 1 or 2 changes nothing,
    ''' not even the stored value. Set LayerID before this property, because both list loads pass
    ''' it.
    ''' </summary>
    Friend Property AllowOnlyObjType() As Integer
        Get
            Return mvarAllowOnlyObjType
        End Get
        Set(ByVal Value As Integer)

            ' In EXE_Mode, any error in the setter is skipped and execution continues with the
            ' next statement.
            If EXE_Mode Then On Error Resume Next

			Dim SelectionListIndex As Integer
            Dim PipeList, JctList As RENVEVIACheckedListBox

            If Value = 0 Then
                BTN_Select_Junctions.Enabled = True
                BTN_Select_Pipes.Enabled = True
                BTN_Deselect_Junctions.Enabled = True
                BTN_Deselect_Pipes.Enabled = True
                ' The list goes through a local variable, and the local is written back to the
                ' field after each load; the reload helpers further down use the same pattern.
                PipeList = LST_ShowPipes
                LoadPipesIntoList(PipeList, False, False, False, pipeListLoadType.All, LayerID)
                LST_ShowPipes = PipeList

                JctList = LST_ShowJcts
                LoadJctsIntoList(JctList, 0, False, 0, False, False, True, True, LayerID)
                LST_ShowJcts = JctList
                mvarAllowOnlyObjType = Value
            ElseIf Value = 2 Then
                BTN_Select_Junctions.Enabled = False
                BTN_Select_Pipes.Enabled = True
                BTN_Deselect_Junctions.Enabled = False
                BTN_Deselect_Pipes.Enabled = True
                PipeList = LST_ShowPipes
                LoadPipesIntoList(PipeList, False, False, False, pipeListLoadType.All, LayerID)
                LST_ShowPipes = PipeList

                ' The junction controls are switched off through their frame rather than one by
                ' one.
                EnableControlsInContainer(Me, FRA_ShowJcts, False, False, True)

                ' The Junction Type criterion only acts on junctions, so it is removed from the
                ' selection-type combo. The entry is only found if the Load handler has already
                ' filled the combo; a result below 0 leaves the list as it is.
                SelectionListIndex = -1
                SelectionListIndex = CMB_SelectionType.RENVEVIAListGetIndex(selectiontypeEnum.selectiontypeJctType)
                If SelectionListIndex >= 0 Then
                    CMB_SelectionType.RENVEVIAList.RemoveAt(SelectionListIndex)
                End If

                mvarAllowOnlyObjType = Value
            ElseIf Value = 1 Then
                BTN_Select_Junctions.Enabled = True
                BTN_Select_Pipes.Enabled = False
                BTN_Deselect_Junctions.Enabled = True
                BTN_Deselect_Pipes.Enabled = False
                EnableControlsInContainer(Me, FRA_ShowPipes, False, False, True)
                JctList = LST_ShowJcts
                LoadJctsIntoList(JctList, 0, False, 0, False, False, True, True, LayerID)
                LST_ShowJcts = JctList
                mvarAllowOnlyObjType = Value
            End If

        End Set
    End Property
    ''' <summary>
    ''' SelectStatus is an Integer used as a check state: 0 unchecks and any other value checks. The
    ''' Select buttons pass True, which arrives as -1 and checks the item. ListIndex is the position
    ''' in LST_ShowJcts, not the index into JctObj.
    ''' </summary>
    Private Sub SetJctSelected(ByRef ListIndex As Integer, ByRef SelectStatus As Integer)
        Dim jctList As RENVEVIACheckedListBox

        jctList = LST_ShowJcts
        jctList.SetItemChecked(ListIndex, SelectStatus)
        jctList = Nothing

    End Sub
    ''' <summary>
    ''' Pipe counterpart of SetJctSelected; ListIndex is the position in LST_ShowPipes, not the
    ''' index into PipeObj.
    ''' </summary>
    Private Sub SetPipeSelected(ByRef ListIndex As Integer, ByRef SelectStatus As Integer)
        Dim PipeList As RENVEVIACheckedListBox

        PipeList = LST_ShowPipes
        PipeList.SetItemChecked(ListIndex, SelectStatus)
        PipeList = Nothing

    End Sub
    ''' <summary>
    ''' Hiding the note search also clears its text, so an old search string never carries over to a
    ''' later Notes selection.
    ''' </summary>
    Private Sub SetNoteFieldsEnabled(ByRef Status As Boolean)
        If Status = True Then
            Me.LBL_NoteSearch.Visible = True
            Me.TXT_NoteSearch.Visible = True
            Me.TXT_NoteSearch.Enabled = True
        Else
            Me.LBL_NoteSearch.Visible = False
            Me.TXT_NoteSearch.Visible = False
            Me.TXT_NoteSearch.Enabled = False
            Me.TXT_NoteSearch.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the From/To inputs and CMB_Units. Every call clears both text boxes and
    ''' resets the heading to Range, which undoes a heading left by SetThirdSelectionCombo.
    ''' ShowUnits is False for Number Range, where the bounds are plain object numbers.
    ''' </summary>
    Private Sub SetRangeFieldsEnabled(ByRef Status As Boolean, Optional ByRef ShowUnits As Boolean = True)
        Dim TXTFrom As System.Windows.Forms.TextBox
        Dim CMBUnit As UnitComboBox

        LBL_Range.Text = "Range"
        CMBUnit = CMB_Units

        LBL_Range.Visible = Status
        LBL_From.Visible = Status
        LBL_From.Enabled = Status
        TXTFrom = TXT_From
        TXTFrom.Visible = Status
        TXTFrom.Enabled = Status
        TXTFrom.Text = ""
        If Status = True Then
            ' Focus is only moved when the box can take it.
            If TXTFrom.Enabled = True And TXTFrom.Visible = True Then
                TXTFrom.Focus()
            End If
        End If
        TXTFrom = Nothing


        LBL_To.Visible = Status
        LBL_To.Enabled = Status
        TXT_To.Visible = Status
        TXT_To.Enabled = Status
        TXT_To.Text = ""


        CMBUnit.BindStart()
        ' CMB_Units fills the gap from 13 pixels right of TXT_To to the right edge of
        ' CMB_SelectionType. For example, with CMB_SelectionType at Left 100 and Width 300 and
        ' TXT_To at Left 200 and Width 80, the combo gets Left 293 and Width 107. This also
        ' restores the layout after SetThirdSelectionCombo has widened the combo.
        CMBUnit.Width = CMB_SelectionType.Left + CMB_SelectionType.Width - (TXT_To.Left + TXT_To.Width + 13)
        CMBUnit.Left = TXT_To.Left + TXT_To.Width + 13

        ' The combo is shown only when the range is shown and units are wanted; in every other
        ' case it is hidden and disabled.
        If (Status = True) And (ShowUnits = True) Then

            CMBUnit.Visible = Status
            CMBUnit.Enabled = Status
        Else
            ' When hiding, an empty BindStart/BindEnd pair runs inside the outer pair. The
            ' sub-type handler uses the same empty pair when an output parameter has no units.
            If Status = False Then
                CMBUnit.BindStart()
                CMBUnit.BindEnd()
            End If
            CMBUnit.Visible = False
            CMBUnit.Enabled = False
        End If
        CMBUnit.BindEnd()
        CMBUnit = Nothing
    End Sub
    ''' <summary>
    ''' Leaves the pipe buttons alone when the form is limited to junctions (1), and the junction
    ''' buttons alone when it is limited to pipes (2). This way a selection-type change never undoes
    ''' the restriction set by AllowOnlyObjType.
    ''' </summary>
    Private Sub SetSelectButtonEnabled(ByRef PipeStatus As Boolean, ByRef JctStatus As Boolean)
        If AllowOnlyObjType <> 1 Then
            Me.BTN_Select_Pipes.Enabled = PipeStatus
            Me.BTN_Deselect_Pipes.Enabled = PipeStatus
        End If
        If AllowOnlyObjType <> 2 Then
            BTN_Select_Junctions.Enabled = JctStatus
            BTN_Deselect_Junctions.Enabled = JctStatus
        End If

    End Sub
    ''' <summary>
    ''' Shows or hides the sub-type label and combo. Hiding adds the same empty BindStart/BindEnd
    ''' pair inside the outer one that SetRangeFieldsEnabled uses for CMB_Units.
    ''' </summary>
    Private Sub SetSubTypeFieldsEnabled(ByRef Status As Boolean)
        Me.LBL_SubSelectionType.Visible = Status
        Me.CMB_SubSelectionType.BindStart()
        If Status = False Then
            Me.CMB_SubSelectionType.BindStart()
            Me.CMB_SubSelectionType.BindEnd()
        End If
        Me.CMB_SubSelectionType.Visible = Status
        Me.CMB_SubSelectionType.Enabled = Status
        Me.CMB_SubSelectionType.BindEnd()
    End Sub
    ''' <summary>
    ''' Turns CMB_Units into a third-level picker under the sub-type combo. It first hides the range
    ''' fields, which also resets CMB_Units to its range position, and then reuses LBL_Range as the
    ''' heading.
    ''' </summary>
    Private Sub SetThirdSelectionCombo(ByRef HeadingText As String)
        SetRangeFieldsEnabled(False, True)

        LBL_Range.Text = HeadingText
        LBL_Range.Visible = True
        With CMB_Units
            ' Width is computed before Left moves, so the old Left is used and the right edge
            ' stays in place. For example, with Left 293 and Width 107 (right edge 400) and
            ' CMB_SubSelectionType at Left 150, the combo becomes Left 150 and Width 250. Swapping
            ' the two lines would give a different width.
            .Width = .Left + .Width - CMB_SubSelectionType.Left
            .Left = CMB_SubSelectionType.Left
            .BindStart()
        End With

        ' Callers fill the combo inside their own BindStart/BindEnd pair after this returns.
        CMB_Units.BindEnd()
        CMB_Units.Visible = True
        CMB_Units.Enabled = True

    End Sub
    ''' <summary>
    ''' The result is reported through DialogResult, which the caller can read once the form has
    ''' closed.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Select_Special).OpenHelpFile()
    End Sub
    ''' <summary>
    ''' Only sets DialogResult and closes; the checks remain in the two lists.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reconfigures the third-level controls when the sub-type changes, based on the selection type
    ''' above it. Nothing is reconfigured while LoadFlag is set, which the selection-type handler
    ''' holds while it fills this combo; the pipe count label is refreshed either way.
    ''' </summary>
    Private Sub CMB_SubSelectionType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SubSelectionType.SelectedIndexChanged
        If Not LoadFlag Then
            Select Case Me.CMB_SelectionType.RENVEVIAListSelectedValue
                Case selectiontypeEnum.selectiontypePipeInputProps
                    ' The item value is a subselectiontypeEnum value, not a list position.
                    Dim subListIndex As Integer = CMB_SubSelectionType.RENVEVIAListSelectedValue
                    Select Case subListIndex
                        Case subselectiontypeEnum.subselectionPipeID
                            SetRangeFieldsEnabled(True)
                            ' The second argument is a unit category code handed to
                            ' LoadUnitsInCombo. Diameter and length pass different codes, and
                            ' SelectObjects converts each pipe value into the unit picked here
                            ' before comparing it with From and To.
                            Call LoadUnitsInCombo(CMB_Units, 10)
                            LBL_Comment.Text = "Chooses pipes within the diameter range specified in the From and To text boxes."

                        Case subselectiontypeEnum.subselectionPipeLength
                            SetRangeFieldsEnabled(True)
                            Call LoadUnitsInCombo(CMB_Units, 0)
                            LBL_Comment.Text = "Chooses pipes within the length range specified in the From and To text boxes."

                        Case subselectiontypeEnum.subselectionPipeLinking
                            Dim HeadingText As String
                            HeadingText = "Group:"
                            SetThirdSelectionCombo(HeadingText)
                            CMB_Units.BindStart()
                            ' Fills CMB_Units with common size group names. SelectObjects treats
                            ' the entry (Not in Group) separately and matches any other entry by
                            ' the value looked up from its displayed text.
                            ComponentData.WkspGroups.FillGroupNameCombo(CMB_Units, 0, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                            CMB_Units.BindEnd()
                            CMB_Units.SelectedIndex() = 0
                            If CMB_Units.Enabled = True And CMB_Units.Visible = True Then
                                CMB_Units.Focus()
                            End If
                            LBL_Comment.Text = "Chooses pipes in the Common Size Group."

                        Case subselectiontypeEnum.subselectionPipeMaterial
                            Dim HeadingText As String
                            HeadingText = "Material:"
                            SetThirdSelectionCombo(HeadingText)
                            ' SelectObjects maps value 0, or the text (User Specified), to the
                            ' material name None, and any other value to PipeMaterialList by
                            ' index, so item values must stay material list indexes.
                            LoadPipeMaterialsIntoList(CMB_Units, True, True, False)
                            CMB_Units.SelectedIndex() = 0

                            CMB_Units.Focus()
                    End Select

                Case selectiontypeEnum.selectiontypePipeOutputProps
                    Dim PipeOutputParamID As Integer
                    ' The item value here is the output parameter ID. It is used directly as an
                    ' index into PipeOutputParams and later passed to GetPipeOutputVars; a
                    ' negative value leaves the controls as they are.
                    PipeOutputParamID = CMB_SubSelectionType.RENVEVIAListSelectedValue
                    If PipeOutputParamID >= 0 Then
                        SetRangeFieldsEnabled(True)
                        ' Only a parameter with an entry gets a unit list and a description; an
                        ' empty slot leaves the range fields shown without either.
                        If PipeOutputParams(PipeOutputParamID) IsNot Nothing Then
                            If PipeOutputParams(PipeOutputParamID).UsesUnits Then
                                Call LoadUnitsInCombo(CMB_Units, PipeOutputParams(PipeOutputParamID).UnitType)
                            Else
                                ' A parameter without units still shows the range boxes, but
                                ' CMB_Units only gets the empty BindStart/BindEnd pair.
                                With CMB_Units
                                    .BindStart()
                                    .BindEnd()
                                End With
                            End If
                            LBL_Comment.Text = "Chooses pipes within the range specified in the From and To text boxes for " & PipeOutputParams(PipeOutputParamID).Description
                        End If
                    End If

                Case selectiontypeEnum.selectiontypeJctOutputProps
                    Dim JctOutputParamID As Integer
                    JctOutputParamID = CMB_SubSelectionType.RENVEVIAListSelectedValue
                    If JctOutputParamID >= 0 Then
                        SetRangeFieldsEnabled(True)
                        ' Junction counterpart of the pipe output branch. The parameter ID comes
                        ' from the junction parameters that the selection-type handler offered.
                        If JctOutputParams(JctOutputParamID).UsesUnits Then
                            Call LoadUnitsInCombo(CMB_Units, JctOutputParams(JctOutputParamID).UnitType)
                        Else
                            With CMB_Units
                                .BindStart()
                                .BindEnd()
                            End With
                        End If
                        LBL_Comment.Text = "Chooses junctions within the range specified in the From and To text boxes for " & JctOutputParams(JctOutputParamID).Description
                    End If

                Case selectiontypeEnum.selectiontypeOptimization
                    Dim IntVar, Laborsize As Integer
                    ' Laborsize holds the chosen sizing sub-type value: 1201 and up, or 703 for
                    ' Common Size Groups.
                    Laborsize = CMB_SubSelectionType.RENVEVIAListSelectedValue

                    Select Case Laborsize
                        Case subselectiontypeEnum.subselectionOptLevel
                            ' Sizing level applies to both pipes and junctions, so both button
                            ' pairs are enabled.
                            SetSelectButtonEnabled(True, True)
                            Dim HeadingText As String
                            HeadingText = "Sizing Level:"
                            SetThirdSelectionCombo(HeadingText)
                            With CMB_Units
                                .BindStart()
                                ' The item values are level3subselectiontypeEnum numbers.
                                ' SelectObjects maps 120101 to OptimizeFlag 0 for pipes and to no
                                ' positive sizing level for junctions. It maps 120102 to
                                ' OptimizeFlag 2 or the cost-report-only level, and 120103 to
                                ' discrete-or-dependent pipes or the cost-in-objective level.
                                .RENVEVIAListAdd("No Automated Sizing", "No Automated Sizing", CInt(level3subselectiontypeEnum.level3subselectionOptNotOptimized))
                                .RENVEVIAListAdd(GetOptimizationLevelText(2), _
                                            GetOptimizationLevelText(2), _
                                            CInt(level3subselectiontypeEnum.level3subselectionOptCostOnly))
                                .RENVEVIAListAdd(GetOptimizationLevelText(3), _
                                            GetOptimizationLevelText(3), _
                                            CInt(level3subselectiontypeEnum.level3subselectionOptInObjective))
                                .BindEnd()
                                CMB_Units.SelectedIndex() = 0

                                If .Enabled = True And .Visible = True Then .Focus()
                            End With

                            LBL_Comment.Text = "Chooses objects with the sizing level selected."

                        Case subselectiontypeEnum.subselectionPipeLinking 'Link Label #
                            Dim HeadingText As String
                            HeadingText = "Group:"
                            SetThirdSelectionCombo(HeadingText)
                            CMB_Units.BindStart()

                            ComponentData.WkspGroups.FillGroupNameCombo(CMB_Units, 0, Group_Cls.grouptypeEnum.grouptypeCommonSize)

                            CMB_Units.BindEnd()
                            CMB_Units.SelectedIndex() = 0
                            If CMB_Units.Enabled = True And CMB_Units.Visible = True Then
                                CMB_Units.Focus()
                            End If
                            LBL_Comment.Text = "Chooses pipes in the Common Size Group."

                        ' Pipe design requirements only concern pipes, so the junction buttons are
                        ' turned off.
                        Case subselectiontypeEnum.subselectionPipeConstraints
                            SetSelectButtonEnabled(True, False)
                            Dim HeadingText As String
                            HeadingText = "Design Requirement:"
                            SetThirdSelectionCombo(HeadingText)
                            With CMB_Units
                                .BindStart()

                                ' Items get the set index 1 to NumConstraintSets as their value.
                                ' SelectObjects uses that index to look the set name back up and
                                ' then matches objects by name. The parent handler offers this
                                ' sub-type only when the count is above zero, so SelectedIndex 0
                                ' below lands on a real item.
                                IntVar = PipeConstraints.NumConstraintSets

                                For indexValue As Integer = 1 To IntVar
                                    .RENVEVIAListAdd(PipeConstraints.ConstraintSet(indexValue).SetName, PipeConstraints.ConstraintSet(indexValue).SetName, indexValue)
                                Next

                                .BindEnd()
                                CMB_Units.SelectedIndex() = 0


                                If .Enabled = True And .Visible = True Then .Focus()
                            End With
                            LBL_Comment.Text = "Chooses all pipes that use the selected pipe design requirement."

                        ' SelectObjects matches these requirements only against pump junctions, so
                        ' only the junction buttons stay on.
                        Case subselectiontypeEnum.subselectionPumpConstraints
                            SetSelectButtonEnabled(False, True)
                            Dim HeadingText As String
                            HeadingText = "Design Requirement:"
                            SetThirdSelectionCombo(HeadingText)
                            With CMB_Units
                                .BindStart()

                                IntVar = PumpConstraints.NumConstraintSets

                                For indexValue As Integer = 1 To IntVar
                                    .RENVEVIAListAdd(PumpConstraints.ConstraintSet(indexValue).SetName, PumpConstraints.ConstraintSet(indexValue).SetName, indexValue)
                                Next

                                .BindEnd()
                                CMB_Units.SelectedIndex() = 0

                                If .Enabled = True And .Visible = True Then .Focus()
                            End With

                        ' Control valve requirements also concern only junctions.
                        Case subselectiontypeEnum.subselectionCVConstraints
                            SetSelectButtonEnabled(False, True)
                            Dim HeadingText As String
                            HeadingText = "Design Requirement:"
                            SetThirdSelectionCombo(HeadingText)
                            With CMB_Units
                                .BindStart()

                                IntVar = CVConstraints.NumConstraintSets

                                For indexValue As Integer = 1 To IntVar
                                    .RENVEVIAListAdd(CVConstraints.ConstraintSet(indexValue).SetName, CVConstraints.ConstraintSet(indexValue).SetName, indexValue)
                                Next

                                .BindEnd()
                                CMB_Units.SelectedIndex() = 0

                                If .Enabled = True And .Visible = True Then .Focus()
                            End With
                            LBL_Comment.Text = "Chooses all control valves that use the selected design requirement."

                        ' General junction requirements are matched against any junction whose
                        ' specific type reports JctHasConstraints.
                        Case subselectiontypeEnum.subselectionGenJctConstraints
                            SetSelectButtonEnabled(False, True)
                            Dim HeadingText As String
                            HeadingText = "Design Requirement:"
                            SetThirdSelectionCombo(HeadingText)
                            With CMB_Units
                                .BindStart()
                                IntVar = JctConstraints.NumConstraintSets

                                For indexValue As Integer = 1 To IntVar
                                    .RENVEVIAListAdd(JctConstraints.ConstraintSet(indexValue).SetName, JctConstraints.ConstraintSet(indexValue).SetName, indexValue)
                                Next

                                .BindEnd()
                                CMB_Units.SelectedIndex() = 0

                                If .Enabled = True And .Visible = True Then .Focus()
                            End With
                            LBL_Comment.Text = "Chooses all junctions that use the selected general junction design requirement."

                        ' Filled from PipeSizeRange with indexes 1 to
                        ' NumberOfProjectPipeSizeRanges as values. SelectObjects turns the index
                        ' back into the range name and matches pipes by PipeSizeRangeName.
                        Case subselectiontypeEnum.subselectionPipeRangeSets
                            SetSelectButtonEnabled(True, False)
                            Dim HeadingText As String
                            HeadingText = "Cand. Set:"
                            SetThirdSelectionCombo(HeadingText)
                            With CMB_Units
                                .BindStart()
                                IntVar = NumberOfProjectPipeSizeRanges
                                For indexValue As Integer = 1 To IntVar
                                    .RENVEVIAListAdd(PipeSizeRange(indexValue).Name, PipeSizeRange(indexValue).Name, indexValue)
                                Next

                                .BindEnd()
                                CMB_Units.SelectedIndex() = 0
                                If .Enabled = True And .Visible = True Then .Focus()
                            End With

                            LBL_Comment.Text = "Chooses all pipes that use the selected candidate set."

                    End Select

            End Select
        End If
        ' Runs on every sub-type change, including those raised while LoadFlag is set.
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub
    ''' <summary>
    ''' Runs whenever the top-level criterion changes. It hides the color controls, applies a
    ''' pending pipe-list reload, and then resets the range, note, sub-type and button state before
    ''' configuring the controls the new criterion needs. Because each branch starts from that
    ''' reset, a branch only switches on what it uses.
    ''' </summary>
    Private Sub CMB_SelectionType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SelectionType.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next

        BTN_SetColors.Visible = False
        LBL_PipeColor.Visible = False
        LBL_PipeLineColor.Visible = False
        CMB_SubSelectionType.Sorted = True
        ' mustReloadPipeList is only true after the Undefined criterion was chosen, and
        ' reloadPipeList then reloads only if the current load type is not All. The flag is
        ' cleared straight afterwards, so each request is used once.
        reloadPipeList(mustReloadPipeList, pipeListLoadType.All)

        mustReloadPipeList = False

        Select Case CMB_SelectionType.SelectedIndex
            ' With no selection, everything is hidden and both button pairs are disabled, subject
            ' to the AllowOnlyObjType rule in SetSelectButtonEnabled.
            Case Is < 0
                SetRangeFieldsEnabled(False)
                SetNoteFieldsEnabled(False)
                SetSubTypeFieldsEnabled(False)
                SetSelectButtonEnabled(False, False)
                LBL_Comment.Text = ""
            Case Else
                SetRangeFieldsEnabled(False)
                SetNoteFieldsEnabled(False)
                SetSubTypeFieldsEnabled(False)
                SetSelectButtonEnabled(True, True)
                Select Case CMB_SelectionType.RENVEVIAListSelectedValue
                    Case selectiontypeEnum.selectiontypeNumberRange
                        currentPipeListLoadType = pipeListLoadType.All
                        ' Number range bounds are plain object numbers, so CMB_Units stays hidden.
                        SetRangeFieldsEnabled(True, False)
                        LBL_Comment.Text = "Chooses objects within the number range specified in the From and To text boxes."

                    Case selectiontypeEnum.selectiontypePipeInputProps
                        currentPipeListLoadType = pipeListLoadType.All

                        SetSubTypeFieldsEnabled(True)
                        SetSelectButtonEnabled(True, False)
                        Me.LBL_SubSelectionType.Text = "Pipe Property:"
                        ' LoadFlag is set before filling, so the change events raised by the adds
                        ' are ignored, and it is cleared before BindEnd. No item is pre-selected
                        ' here, so the range or third-level controls only appear once the user
                        ' picks a property.
                        LoadFlag = True
                        With CMB_SubSelectionType
                            .BindStart()
                            .RENVEVIAListAdd("Pipe Inner Diameter", CInt(subselectiontypeEnum.subselectionPipeID))
                            .RENVEVIAListAdd("Pipe Length", CInt(subselectiontypeEnum.subselectionPipeLength))
                            .RENVEVIAListAdd("Pipe Material", CInt(subselectiontypeEnum.subselectionPipeMaterial))
                            ' Common Size Group is offered only when automated sizing is in use
                            ' somewhere.
                            If IsAutomatedSizingUsedAny() Then
                                .RENVEVIAListAdd("Common Size Group", CInt(subselectiontypeEnum.subselectionPipeLinking))
                            End If
                            LoadFlag = False
                            .BindEnd()
                            If .Enabled = True And .Visible = True Then .Focus()

                        End With
                    Case selectiontypeEnum.selectiontypePipeOutputProps
                        currentPipeListLoadType = pipeListLoadType.All
                        SetSubTypeFieldsEnabled(True)
                        SetSelectButtonEnabled(True, False)
                        Me.LBL_SubSelectionType.Text = "Pipe Property:"
                        LoadFlag = True
                        With CMB_SubSelectionType
                            Dim PipeParamID, NumPipeParams, indexValue As Integer
                            ' The Selected flag on each shared output parameter serves as a
                            ' seen-marker. DisplayOrderPipe may name a parameter more than once,
                            ' and only its first occurrence is added: display order IDs 5, 3, 5
                            ' add 5 and 3 and skip the second 5. The flags remain set on the
                            ' global parameter table after this handler.
                            ClearOutParamSelected(objtypesEnum.objtypePipe)
                            .BindStart()
                            NumPipeParams = OutputData.NumPipeParamsUsed
                            For indexValue = 1 To NumPipeParams
                                PipeParamID = OutputData.DisplayOrderPipe(indexValue).ParamID
                                ' Text-only outputs have no number to compare with From and To, so
                                ' they are left out.
                                If PipeOutputParams(PipeParamID).TextOnlyOutput = False Then
                                    If PipeOutputParams(PipeParamID).Selected = False Then
                                        .RENVEVIAListAdd(PipeOutputParams(PipeParamID).OutputCtrlName, PipeParamID)
                                        PipeOutputParams(PipeParamID).Selected = True
                                    End If
                                End If
                            Next

                            LoadFlag = False
                            .BindEnd()
                            ' Selecting index 0 after LoadFlag is cleared raises the sub-type
                            ' handler whenever the index changes. That handler shows the range
                            ' boxes and units for the first parameter.
                            CMB_SubSelectionType.SelectedIndex() = 0

                            If .Enabled = True And .Visible = True Then .Focus()

                        End With
                    Case selectiontypeEnum.selectiontypeJctOutputProps
                        currentPipeListLoadType = pipeListLoadType.All
                        SetSubTypeFieldsEnabled(True)

                        SetSelectButtonEnabled(False, True)
                        Me.LBL_SubSelectionType.Text = "Junction Property:"
                        LoadFlag = True
                        With CMB_SubSelectionType
                            Dim PipeParamID, NumPipeParams, indexValue As Integer

                            ' Same seen-marker scheme as the pipe branch, applied to the junction
                            ' parameter table.
                            ClearOutParamSelected(objtypesEnum.objtypeJct)
                            .BindStart()
                            NumPipeParams = OutputData.NumJctParamsUsed

                            For indexValue = 1 To NumPipeParams
                                PipeParamID = OutputData.DisplayOrderJct(indexValue).ParamID
                                If JctOutputParams(PipeParamID).TextOnlyOutput = False Then
                                    If JctOutputParams(PipeParamID).Selected = False Then
                                        .RENVEVIAListAdd(JctOutputParams(PipeParamID).OutputCtrlName, PipeParamID)
                                        JctOutputParams(PipeParamID).Selected = True
                                    End If
                                End If
                            Next
                            LoadFlag = False
                            .BindEnd()
                            CMB_SubSelectionType.SelectedIndex() = 0

                            If .Enabled = True And .Visible = True Then .Focus()
                        End With
                    Case selectiontypeEnum.selectiontypeJctType
                        currentPipeListLoadType = pipeListLoadType.All
                        SetSubTypeFieldsEnabled(True)

                        SetSelectButtonEnabled(False, True)
                        Me.LBL_SubSelectionType.Text = "Junction Type:"
                        With CMB_SubSelectionType
                            ' Fills the sub-type combo with junction types. SelectObjects treats
                            ' value 0 as type codes 1 through 29 and any other value as one exact
                            ' type code.
                            LoadJctTypes(CMB_SubSelectionType, True, False, False)
                            If .Enabled = True And .Visible = True Then .Focus()
                        End With
                        LBL_Comment.Text = "Chooses junction of the type selected in the Junction Type list."
                    Case selectiontypeEnum.selectiontypeJctConnectors
                        ' The only criterion that records a JctConnectors pipe list type;
                        ' reloadPipeList compares later requests with it.
                        currentPipeListLoadType = pipeListLoadType.JctConnectors
                        SetSelectButtonEnabled(True, False)
                        LBL_Comment.Text = "Chooses pipes marked as a Zero-Length Connector"

                    Case selectiontypeEnum.selectiontypeNotes
                        currentPipeListLoadType = pipeListLoadType.All

                        SetNoteFieldsEnabled(True)
                        SetSelectButtonEnabled(True, True)
                        LBL_Comment.Text = "Chooses objects whose notes contain the searched for text."
                    Case selectiontypeEnum.selectiontypeOptimization
                        currentPipeListLoadType = pipeListLoadType.All

                        ' When automated sizing is not in use, the sub-type controls stay hidden
                        ' after the reset above.
                        If IsAutomatedSizingUsedAny() Then
                            SetSubTypeFieldsEnabled(True)
                            LBL_SubSelectionType.Text = "Sizing Parameters:"
                            With CMB_SubSelectionType
                                LoadFlag = True
                                .BindStart()
                                .RENVEVIAListAdd("Sizing Level", CInt(subselectiontypeEnum.subselectionOptLevel))
                                ' Each design-requirement and candidate-set entry appears only
                                ' when at least one set exists, which keeps the later
                                ' SelectedIndex = 0 on a non-empty third combo. Sizing Level and
                                ' Common Size Groups are always listed.
                                If PipeConstraints.NumConstraintSets > 0 Then .RENVEVIAListAdd("Pipe Design Requirements",
                                                                                          CInt(subselectiontypeEnum.subselectionPipeConstraints))
                                If PumpConstraints.NumConstraintSets > 0 Then .RENVEVIAListAdd("Compressor Design Requirements",
                                                                                          CInt(subselectiontypeEnum.subselectionPumpConstraints))
                                If CVConstraints.NumConstraintSets > 0 Then .RENVEVIAListAdd("Control Valve Design Requirements",
                                                                                          CInt(subselectiontypeEnum.subselectionCVConstraints))
                                If JctConstraints.NumConstraintSets > 0 Then .RENVEVIAListAdd("General Junction Design Requirements",
                                                                                          CInt(subselectiontypeEnum.subselectionGenJctConstraints))
                                If NumberOfProjectPipeSizeRanges > 0 Then .RENVEVIAListAdd("Candidate Sets",
                                                                                CInt(subselectiontypeEnum.subselectionPipeRangeSets))
                                .RENVEVIAListAdd("Common Size Groups",
                                                                                CInt(subselectiontypeEnum.subselectionPipeLinking))
                                LoadFlag = False
                                .BindEnd()
                                CMB_SubSelectionType.SelectedIndex() = 0

                                If .Enabled = True And .Visible = True Then .Focus()
                            End With
                        End If

                    Case selectiontypeEnum.selectiontypeOnLayer
                        currentPipeListLoadType = pipeListLoadType.All

                        SetSubTypeFieldsEnabled(True)
                        SetSelectButtonEnabled(True, True)
                        LBL_SubSelectionType.Text = "Layer Name:"
                        With CMB_SubSelectionType
                            ' The layer item values are layer IDs. SelectObjects copies the chosen
                            ' one into LayerID and treats 0 as no choice.
                            FillLayersAFTListControl(CMB_SubSelectionType, LayerCategoryEnum.Standard)

                            ' The first layer is pre-selected only when the list has entries.
                            If .RENVEVIAList.Count > 0 Then
                                CMB_SubSelectionType.SelectedIndex = 0
                            End If
                            If .Enabled = True And .Visible = True Then .Focus()

                        End With
                        LBL_Comment.Text = "Chooses pipes and junctions which are included on the layer selected."

                    Case selectiontypeEnum.selectiontypeGroups
                        currentPipeListLoadType = pipeListLoadType.All

                        SetSubTypeFieldsEnabled(True)
                        SetSelectButtonEnabled(True, True)
                        Me.LBL_SubSelectionType.Text = "Group Name:"
                        ' The group item values are group IDs, which are passed to
                        ' WkspGroups.GetObjIndexInGroup; SelectObjects stops when the value is 0.
                        ComponentData.WkspGroups.FillGroupNameCombo(CMB_SubSelectionType, 0, Group_Cls.grouptypeEnum.grouptypeGeneral)
                        If CMB_SubSelectionType.RENVEVIAList.Count > 0 Then
                            CMB_SubSelectionType.SelectedIndex() = 0
                        End If
                        If CMB_SubSelectionType.Enabled = True And CMB_SubSelectionType.Visible = True Then CMB_SubSelectionType.Focus()
                        LBL_Comment.Text = "Chooses pipes and junctions which are included in the group selected."
                    Case selectiontypeEnum.selectiontypeCommonSizeGroups
                        currentPipeListLoadType = pipeListLoadType.All

                        SetSubTypeFieldsEnabled(True)
                        SetSelectButtonEnabled(True, False)
                        Me.LBL_SubSelectionType.Text = "Group Name:"
                        With CMB_SubSelectionType
                            .BindStart()
                            ' Fills common size group names. SelectObjects compares the displayed
                            ' text with (Not in Group) and otherwise matches by the value looked
                            ' up from that text.
                            ComponentData.WkspGroups.FillGroupNameCombo(CMB_SubSelectionType, 0, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                            .BindEnd()
                            CMB_SubSelectionType.SelectedIndex() = 0
                            If .Enabled = True And .Visible = True Then .Focus()
                        End With
                        LBL_Comment.Text = "Chooses pipes which are included in the common size group selected."
                    Case selectiontypeEnum.selectiontypeModelOpen
                        currentPipeListLoadType = pipeListLoadType.All
                        LBL_Comment.Text = "Chooses objects which are open in the model."
                    Case selectiontypeEnum.selectiontypeModelClosed
                        currentPipeListLoadType = pipeListLoadType.All
                        LBL_Comment.Text = "Chooses objects which are closed in the model."
                    Case selectiontypeEnum.selectiontypeSpecialCond
                        currentPipeListLoadType = pipeListLoadType.All
                        LBL_Comment.Text = "Chooses objects which have Special Conditions set on the Workspace."
                    Case selectiontypeEnum.selectiontypeWorkspace
                        currentPipeListLoadType = pipeListLoadType.All
                        LBL_Comment.Text = "Chooses objects which are currently selected (highlighted) on the Workspace."
                    Case selectiontypeEnum.selectiontypeBookmarks
                        currentPipeListLoadType = pipeListLoadType.All
                        LBL_Comment.Text = "Chooses objects which are currently listed as bookmarks."
                    ' Sets mustReloadPipeList and applies it at once. The flag stays set, so the
                    ' next criterion change applies it again before clearing it.
                    Case selectiontypeEnum.selectiontypeUndefined
                        mustReloadPipeList = True
                        reloadPipeList(mustReloadPipeList, pipeListLoadType.All)
                        currentPipeListLoadType = pipeListLoadType.All
                        LBL_Comment.Text = "Chooses objects which are currently undefined."
                    ' Only this criterion shows the color swatch and its button; every change of
                    ' criterion hides them first.
                    Case selectiontypeEnum.selectionTypeColoredPipes
                        LBL_Comment.Text = "Chooses Pipes that are a user-specified color."

                        BTN_SetColors.Visible = True
                        LBL_PipeColor.Visible = True
                        LBL_PipeLineColor.Visible = True
                    Case selectiontypeEnum.selectiontypeUsedasGoalorVar
                        LBL_Comment.Text = "Chooses objects which are currently used as a goal or variable."
                    Case selectiontypeEnum.selectiontypeVariableFluidProperties
                        currentPipeListLoadType = pipeListLoadType.All

                        LBL_Comment.Text = "Chooses pipes which currently have variable fluid properties."
                        SetSelectButtonEnabled(True, False)
                    ' Transient data is a junction property, so only the junction buttons are
                    ' enabled.
                    Case selectiontypeEnum.selectiontypeTransientDataExists
                        SetSelectButtonEnabled(False, True)
                        LBL_Comment.Text = "Chooses junctions which currently have transient data defined  (used or ignored)."
                    Case Else
                        LBL_Comment.Text = ""
                End Select


        End Select


    End Sub
    ''' <summary>
    ''' Fills the selection-type combo. The first twelve entries are always present; the rest depend
    ''' on state when the form loads (the gscAccess setting, transient analysis, existing output,
    ''' automated sizing, bookmarks, groups). A criterion whose data is absent is therefore not
    ''' offered. Selecting index 0 afterwards fires the selection-type handler for Selected On
    ''' Workspace.
    ''' </summary>
    Private Sub SelectSpecialForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        ' With this preference on, pressing Enter triggers the OK button.
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Cancelled = False
        NumBasisPipeFound = -1   'Initialize to none found


        With CMB_SelectionType

            .BindStart()
            .RENVEVIAListAdd("Selected On Workspace", CInt(selectiontypeEnum.selectiontypeWorkspace))
            .RENVEVIAListAdd("Open In Model", CInt(selectiontypeEnum.selectiontypeModelOpen))
            .RENVEVIAListAdd("Closed In Model", CInt(selectiontypeEnum.selectiontypeModelClosed))
            .RENVEVIAListAdd("Special Conditions Set", CInt(selectiontypeEnum.selectiontypeSpecialCond))
            .RENVEVIAListAdd("On Layer", CInt(selectiontypeEnum.selectiontypeOnLayer))
            .RENVEVIAListAdd("Number Range", CInt(selectiontypeEnum.selectiontypeNumberRange))
            .RENVEVIAListAdd("Junction Type", CInt(selectiontypeEnum.selectiontypeJctType))

            .RENVEVIAListAdd("Pipe Input Properties", CInt(selectiontypeEnum.selectiontypePipeInputProps))
            .RENVEVIAListAdd("Zero-Length Connectors", CInt(selectiontypeEnum.selectiontypeJctConnectors))
            .RENVEVIAListAdd("Notes", CInt(selectiontypeEnum.selectiontypeNotes))
            .RENVEVIAListAdd("Undefined Objects", CInt(selectiontypeEnum.selectiontypeUndefined))
            .RENVEVIAListAdd("User-Colored Pipes", CInt(selectiontypeEnum.selectionTypeColoredPipes))

            If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                .RENVEVIAListAdd("Used as Goal or Variable", CInt(selectiontypeEnum.selectiontypeUsedasGoalorVar))
            End If

            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                .RENVEVIAListAdd("Transient Data Exists", CInt(selectiontypeEnum.selectiontypeTransientDataExists))
            End If

            If OutputData.IsThereOutput Then
                .RENVEVIAListAdd("Pipe Output Properties", CInt(selectiontypeEnum.selectiontypePipeOutputProps))
                .RENVEVIAListAdd("Junction Output Properties", CInt(selectiontypeEnum.selectiontypeJctOutputProps))

            End If

            If IsAutomatedSizingUsedAny() Then
                .RENVEVIAListAdd("Sizing Parameters", CInt(selectiontypeEnum.selectiontypeOptimization))
            End If
            If Bookmarks.NumBookmarks > 0 Then
                .RENVEVIAListAdd("Set As Bookmarks", CInt(selectiontypeEnum.selectiontypeBookmarks))
            End If
            If WkspGroups.NumGroups > 0 Then
                .RENVEVIAListAdd("Groups", CInt(selectiontypeEnum.selectiontypeGroups))
            End If

            .BindEnd()
            .SelectedIndex() = 0

        End With
        ' If these assignments change the radio state, the CheckedChanged handlers run and reload
        ' both lists with every object, re-ticking any saved checks.
        OPT_DisplayJcts_All.Checked = True
        OPT_DisplayPipes_All.Checked = True


    End Sub
    ''' <summary>
    ''' Applies the current criterion to one list: SelectObjType 2 walks LST_ShowPipes and 1 walks
    ''' LST_ShowJcts. Matching items are checked when SelectStatus is nonzero and unchecked when it
    ''' is 0. Items that do not match are left as they were, so repeated Select and Deselect calls
    ''' build a selection step by step. Only items currently in the list are tested, so while Show
    ''' Selected is active only the remaining items can change.
    ''' </summary>
    Private Sub SelectObjects(ByVal SelectObjType As Integer, ByRef SelectStatus As Integer)

        Dim PipeList As RENVEVIACheckedListBox
        Dim selectTypeSelected As Integer
        Dim thirdChoiceIndex As Integer
        Dim thirdIntChoice As Integer

        Dim subChoiceIndex As Integer
        Dim textInBox As String

        Dim Start, Stop1 As Integer
        Dim StartFloat, StopFloat As Single
        Dim PipeIndex, JctIndex As Integer
        Dim NoteSelectionText As String
        Dim currentPipe As Pipe_Cls
        Dim currentJct As JunctionCommon
        Dim indexValue As Integer
        Dim numConstraints As Integer
        Dim genJct As Object
        Dim counter As Integer

        'Get PipeOutput index choice
        Dim PipeOutputVars(MaxPipeIndex) As Double
        Dim pipeIDList As Integer
        ' JctOutputVars is only dimensioned when the junction output criterion is used.
        ' PipeOutputVars is sized to MaxPipeIndex above, so a pipe index can address it directly.
        Dim JctOutputVars() As Double

        ' In EXE_Mode, a failing conversion or lookup is skipped and execution carries on with the
        ' next statement.
        If EXE_Mode Then On Error Resume Next

        StartFloat = 0
        StopFloat = 0
        '   find range
        Start = 0
        Stop1 = 0
        '   get the selection type to know which variables to check
        If Me.CMB_SelectionType.SelectedIndex < 0 Then
            'Do nothing
            Exit Sub
        End If
        ' The first Select Case only gathers bounds, names and indexes from the controls; the
        ' second applies them object by object.
        selectTypeSelected = CMB_SelectionType.RENVEVIAListSelectedValue
        '   find range if one is called for

        Select Case selectTypeSelected
            Case selectiontypeEnum.selectiontypeNumberRange
                ' Whole-number bounds are compared with object numbers, inclusive at both ends.
                ' From 5 To 8 matches 5, 6, 7 and 8; a From greater than To matches nothing.
                Start = CInteger(Me.TXT_From.Text, False)
                Stop1 = CInteger(Me.TXT_To.Text, False)

            Case selectiontypeEnum.selectiontypePipeInputProps
                thirdIntChoice = CMB_SubSelectionType.RENVEVIAListSelectedValue
                Select Case thirdIntChoice
                    Case subselectiontypeEnum.subselectionPipeID, subselectiontypeEnum.subselectionPipeLength 'Pipe I.D.
                        ' Single-precision bounds, inclusive. textInBox keeps the unit text picked
                        ' in CMB_Units for the conversion in the pipe loop.
                        StartFloat = CSingle(Me.TXT_From.Text, False, False)
                        StopFloat = CSingle(Me.TXT_To.Text, False, False)
                        textInBox = Me.CMB_Units.Text.Trim
                    Case subselectiontypeEnum.subselectionPipeLinking
                        thirdChoiceIndex = Me.CMB_Units.RENVEVIAListSelectedValue
                        If thirdChoiceIndex = 0 Then
                            'No selection made so exit function
                            Exit Sub
                        End If
                    Case subselectiontypeEnum.subselectionPipeMaterial
                        thirdChoiceIndex = Me.CMB_Units.RENVEVIAListSelectedValue
                        ' The text test catches the (User Specified) entry whatever its item value
                        ' is.
                        If thirdChoiceIndex = 0 Or Me.CMB_Units.Text = "(User Specified)" Then
                            textInBox = "None"
                        Else
                            textInBox = PipeMaterialList(thirdChoiceIndex).Name
                        End If
                End Select

            Case selectiontypeEnum.selectiontypePipeOutputProps 'User Output Pipes
                ' subChoiceIndex is the output parameter ID from the sub-type combo, passed on to
                ' GetPipeOutputVars or GetJctOutputVars.
                subChoiceIndex = CMB_SubSelectionType.RENVEVIAListSelectedValue
                StartFloat = CSingle(Me.TXT_From.Text, False, False)
                StopFloat = CSingle(Me.TXT_To.Text, False, False)
                textInBox = Me.CMB_Units.Text.Trim

            Case selectiontypeEnum.selectiontypeJctOutputProps 'User Output Junctions
                subChoiceIndex = CMB_SubSelectionType.RENVEVIAListSelectedValue
                StartFloat = CSingle(Me.TXT_From.Text, False, False)
                StopFloat = CSingle(Me.TXT_To.Text, False, False)
                textInBox = Me.CMB_Units.Text.Trim

            Case selectiontypeEnum.selectiontypeJctType
                thirdChoiceIndex = Me.CMB_SubSelectionType.RENVEVIAListSelectedValue
                ' Value 0 widens the match to type codes 1 through 29; any other value matches
                ' that one code, so value 7 gives Start = Stop1 = 7.
                If thirdChoiceIndex = 0 Then
                    Start = 1
                    Stop1 = 29
                Else
                    Start = thirdChoiceIndex
                    Stop1 = Start
                End If
            Case selectiontypeEnum.selectiontypeNotes
                NoteSelectionText = Me.TXT_NoteSearch.Text

            Case selectiontypeEnum.selectiontypeOptimization
                subChoiceIndex = CMB_SubSelectionType.RENVEVIAListSelectedValue
                ' thirdChoiceIndex is the CMB_Units item value: a level3 value for Sizing Level,
                ' or a set index for the requirement and candidate-set lists.
                thirdChoiceIndex = Me.CMB_Units.RENVEVIAListSelectedValue()
                Select Case subChoiceIndex
                    Case subselectiontypeEnum.subselectionPipeConstraints
                        ' The set index is turned back into a name because objects are matched by
                        ' requirement name, not by index.
                        Start = thirdChoiceIndex 'ConstraintIndex
                        textInBox = PipeConstraints.ConstraintSet(Start).SetName
                    Case subselectiontypeEnum.subselectionPumpConstraints
                        Start = thirdChoiceIndex
                        textInBox = PumpConstraints.ConstraintSet(Start).SetName
                    Case subselectiontypeEnum.subselectionCVConstraints
                        Start = thirdChoiceIndex
                        textInBox = CVConstraints.ConstraintSet(Start).SetName
                    Case subselectiontypeEnum.subselectionGenJctConstraints
                        Start = thirdChoiceIndex
                        textInBox = JctConstraints.ConstraintSet(Start).SetName
                    Case subselectiontypeEnum.subselectionPipeRangeSets
                        Start = thirdChoiceIndex 'ConstraintIndex
                        textInBox = PipeSizeRange(Start).Name
                End Select

            Case selectiontypeEnum.selectiontypeGroups 'Group Names
                Start = CMB_SubSelectionType.RENVEVIAListSelectedValue
                If Start = 0 Then
                    'No selection made so exit function
                    Exit Sub
                End If
            Case selectiontypeEnum.selectiontypeOnLayer 'Layer Names
                ' This assignment persists in the LayerID field, so later list loads in this form
                ' filter by the chosen layer.
                LayerID = CMB_SubSelectionType.RENVEVIAListSelectedValue
                If LayerID = 0 Then
                    'No selection made so exit function
                    Exit Sub
                End If

            Case selectiontypeEnum.selectiontypeForceSet
                thirdChoiceIndex = Me.CMB_SubSelectionType.RENVEVIAListSelectedValue
                If thirdChoiceIndex <> 0 Then
                    Start = 1
                    Stop1 = MaxPipeIndex
                Else
                    Exit Sub
                End If

        End Select
        Select Case SelectObjType

            Case 2 'Pipes

                PipeList = LST_ShowPipes
                PipeList.Visible = False
                ' Output values for every pipe are fetched once, before the loop, into
                ' PipeOutputVars indexed by pipe index, with textInBox passed along.
                If selectTypeSelected = selectiontypeEnum.selectiontypePipeOutputProps Then
                    GetPipeOutputVars(PipeOutputVars, subChoiceIndex, textInBox, pipeIDList, False, True, -1, False)

                End If

                ' Each list item's Value is the index into PipeObj. The list position (counter) is
                ' used for checking, and the item value is used for the data lookup.
                For counter = 0 To PipeList.RENVEVIAList.Count - 1
                    PipeIndex = LST_ShowPipes.RENVEVIAList(counter).Value
                    currentPipe = PipeObj(PipeIndex)


                    ' These Case numbers are selectiontypeEnum values written as literals.
                    Select Case selectTypeSelected
                        Case 0 'Selected on Workspace

                            If currentPipe.Selected = True Then SetPipeSelected(counter, SelectStatus)
                        Case 1 'Model Open
                            ' ModelStatus 0 counts as open and any other value as closed, so each
                            ' pipe falls into exactly one of the two.
                            If currentPipe.ModelStatus = 0 Then SetPipeSelected(counter, SelectStatus)
                        Case 2 'Model Closed
                            If currentPipe.ModelStatus Then SetPipeSelected(counter, SelectStatus)
                        Case 3 'Special Condition
                            If currentPipe.SpecialCondition > 0 Then SetPipeSelected(counter, SelectStatus)
                        Case 4 'Number Range
                            If currentPipe.Number >= Start And currentPipe.Number <= Stop1 Then SetPipeSelected(counter, SelectStatus)
                        Case 7 'Input Data
                            Select Case thirdIntChoice
                                Case 701 'Pipe I.D.
                                    ' Pipes whose units are not set are skipped. The stored value
                                    ' is multiplied by the factor Convert_To_Feet gives for the
                                    ' pipe's own units and by the factor Convert_From_Feet gives
                                    ' for the unit picked in CMB_Units. The result is compared
                                    ' inclusively with From and To: with From 2 and To 6, a
                                    ' converted value of 6 matches and 6.1 does not.
                                    If UnitsExist(currentPipe.IDUnits) Then
                                        Dim value As Single
                                        value = currentPipe.ID * Convert_To_Feet(currentPipe.IDUnits) * Convert_From_Feet(textInBox)
                                        If value >= StartFloat And value <= StopFloat Then SetPipeSelected(counter, SelectStatus)
                                    End If
                                Case 702 'Pipe Length
                                    If UnitsExist(currentPipe.LengthUnits) Then
                                        Dim value As Single
                                        value = currentPipe.LengthTotal * Convert_To_Feet(currentPipe.LengthUnits) * Convert_From_Feet(textInBox)
                                        If value >= StartFloat And value <= StopFloat Then SetPipeSelected(counter, SelectStatus)
                                    End If
                                Case 704 'Pipe Material
                                    ' Exact string comparison with the material name, which is
                                    ' None for the user-specified entry.
                                    If currentPipe.Material = textInBox Then SetPipeSelected(counter, SelectStatus)
                                Case 703 'Auto Link Group
                                    ' (Not in Group) matches pipes whose common size group index
                                    ' is 0; any other entry is matched by the value looked up from
                                    ' its displayed text.
                                    If CMB_Units.SelectedItem.ToString = "(Not in Group)" Then
                                        If GetPipeCommonSizeGroupIndex(PipeIndex) = 0 Then SetPipeSelected(counter, SelectStatus)
                                    Else
                                        If GetPipeCommonSizeGroupIndex(PipeIndex) = CMB_Units.RENVEVIAListGetValue(CMB_Units.SelectedItem.ToString) Then
                                            SetPipeSelected(counter, SelectStatus)
                                        End If
                                    End If

                            End Select
                        Case 10 'User Output
                            ' PipeOutputVars was filled for this parameter before the loop.
                            If PipeOutputVars(PipeIndex) >= StartFloat And PipeOutputVars(PipeIndex) <= StopFloat Then SetPipeSelected(counter, SelectStatus)

                        Case 21 'Jct Connectors 
                            If PipeObj(PipeIndex).isJctConnector Then SetPipeSelected(counter, SelectStatus)
                        Case 20 'Notes
                            ' String.Contains is an ordinal, case-sensitive test, and an empty
                            ' search text is contained in any string.
                            If currentPipe.Notes.Contains(NoteSelectionText) Then SetPipeSelected(counter, SelectStatus)

                        Case 12 'Sizing
                            Select Case subChoiceIndex
                                Case subselectiontypeEnum.subselectionOptLevel 'opt level and group
                                    Select Case thirdChoiceIndex
                                        ' Not Optimized means OptimizeFlag 0 and Cost Only means
                                        ' OptimizeFlag 2; In Objective defers to
                                        ' IsPipeDiscreteOrDependent.
                                        Case level3subselectiontypeEnum.level3subselectionOptNotOptimized 'Not Optimized
                                            If currentPipe.OptimizeFlag = 0 Then SetPipeSelected(counter, SelectStatus)
                                        Case level3subselectiontypeEnum.level3subselectionOptCostOnly 'Cost Only ; not sizing
                                            If currentPipe.OptimizeFlag = 2 Then SetPipeSelected(counter, SelectStatus)
                                        Case level3subselectiontypeEnum.level3subselectionOptInObjective
                                            If currentPipe.IsPipeDiscreteOrDependent Then
                                                SetPipeSelected(counter, SelectStatus)
                                            End If
                                    End Select
                                Case subselectiontypeEnum.subselectionPipeLinking 'Auto Link Group
                                    If CMB_Units.SelectedItem.ToString = "(Not in Group)" Then
                                        If GetPipeCommonSizeGroupIndex(PipeIndex) = 0 Then SetPipeSelected(counter, SelectStatus)
                                    Else
                                        If GetPipeCommonSizeGroupIndex(PipeIndex) = CMB_Units.RENVEVIAListGetValue(CMB_Units.SelectedItem.ToString) Then
                                            SetPipeSelected(counter, SelectStatus)
                                        End If
                                    End If

                                ' A pipe matches when any of its constraint names equals the
                                ' chosen set name; the loop stops at the first hit because one
                                ' match is enough.
                                Case subselectiontypeEnum.subselectionPipeConstraints
                                    numConstraints = currentPipe.NumConstraints
                                    For indexValue = 1 To numConstraints
                                        If currentPipe.ConstraintName(indexValue) = textInBox Then
                                            SetPipeSelected(counter, SelectStatus)
                                            Exit For
                                        End If
                                    Next
                                Case subselectiontypeEnum.subselectionPipeRangeSets
                                    If currentPipe.PipeSizeRangeName = textInBox Then
                                        SetPipeSelected(counter, SelectStatus)
                                    End If

                            End Select

                        Case 6 'Bookmarks
                            ' Object type 2 is passed here for pipes and 1 in the junction loop,
                            ' the same codes that SelectObjType uses.
                            If Bookmarks.GetBookmarkIndex(currentPipe.Number, 2) > 0 Then SetPipeSelected(counter, SelectStatus)
                        Case 9 'Group ID "
                            ' Start holds the group ID read from the sub-type combo.
                            If WkspGroups.GetObjIndexInGroup(Start, objtypesEnum.objtypePipe, currentPipe.Number, True, True) Then
                                SetPipeSelected(counter, SelectStatus)
                            End If
                        Case 22 'Layer ID
                            ' LayerID was set from the layer combo in the first Select Case.
                            If PipeExistsInLayer(LayerID, currentPipe.Number) Then
                                SetPipeSelected(counter, SelectStatus)
                            End If
                        Case 13 'Undefined
                            If currentPipe.Defined = False Then SetPipeSelected(counter, SelectStatus)
                        Case 14 'User Colored Pipes
                            ' Exact color equality with the swatch set through BTN_SetColors, so
                            ' near shades do not match.
                            If currentPipe.PipeColor = LBL_PipeColor.BackColor Then SetPipeSelected(counter, SelectStatus)
                        Case 15 'GSC Goal
                            ' A pipe matches if it is either a goal or a variable.
                            If currentPipe.IsGSCGoal Or currentPipe.IsGSCVariable Then SetPipeSelected(counter, SelectStatus)
                        Case 16 'Variable fluid properties

                        Case 18 'Common Size Groups
                            ' This criterion uses the sub-type combo instead of CMB_Units, so the
                            ' group is read from it directly.
                            If Me.CMB_SubSelectionType.SelectedItem.ToString = "(Not in Group)" Then
                                If GetPipeCommonSizeGroupIndex(PipeIndex) = 0 Then SetPipeSelected(counter, SelectStatus)
                            Else
                                If GetPipeCommonSizeGroupIndex(PipeIndex) = Me.CMB_SubSelectionType.RENVEVIAListGetValue(Me.CMB_SubSelectionType.SelectedItem.ToString) Then _
                                  SetPipeSelected(counter, SelectStatus)
                            End If

                    End Select
                    currentPipe = Nothing

                Next counter

                ' Clears the highlight, then shows the list again once all changes are made.
                PipeList.SelectedIndex() = -1
                PipeList.Visible = True
                PipeList = Nothing

            Case 1 'Junctions
                With LST_ShowJcts
                    .Visible = False
                    If selectTypeSelected = selectiontypeEnum.selectiontypeJctOutputProps Then
                        ' Sized to MaxJctIndex so that a junction index can address it, and filled
                        ' once before the loop.
                        ReDim JctOutputVars(MaxJctIndex)
                        GetJctOutputVars(JctOutputVars, subChoiceIndex, textInBox, 0, True, -1, False, 3, True)
                    End If

                    For counter = 0 To .RENVEVIAList.Count - 1
                        ' The item value is the index into JctObj.
                        JctIndex = LST_ShowJcts.RENVEVIAList(counter).Value
                        currentJct = JctObj(JctIndex)

                        Select Case selectTypeSelected
                            Case 0 'Selected on Workspace
                                If currentJct.Selected = True Then SetJctSelected(counter, SelectStatus)
                            ' Open and Closed share one decision per junction. Type 11 is always
                            ' closed; types 10 and 21 look at SpecialCondition first; types 22 to
                            ' 25 and 28 look at the number of connected pipes first. All other
                            ' types are open for SpecialCondition 2 or 6, or for ModelStatus 0 or
                            ' 6. Each junction therefore lands in exactly one of the two.
                            Case 1, 2 'Model Open, Model Closed

                                Dim isOpen As Boolean
                                isOpen = True 'default
                                Select Case currentJct.JctType
                                    Case 11
                                        isOpen = False
                                    Case 10
                                        ' For type 10, SpecialCondition 2 is open and 1 is closed;
                                        ' otherwise ModelStatus 0 is open. For example,
                                        ' SpecialCondition 0 with ModelStatus 0 gives open.
                                        If currentJct.SpecialCondition = 2 Then isOpen = True Else If currentJct.SpecialCondition = 1 Then isOpen = False Else If currentJct.ModelStatus = 0 Then isOpen = True Else isOpen = False
                                    Case 21
                                        ' Type 21 reverses the ModelStatus test: unless
                                        ' SpecialCondition is 2, ModelStatus 0 gives closed and
                                        ' any other value gives open.
                                        If currentJct.SpecialCondition = 2 Then isOpen = True Else If currentJct.ModelStatus = 0 Then isOpen = False Else isOpen = True 'closed
                                    Case 22, 23, 24, 25
                                        ' Types 22 to 25 with a single pipe are closed, while type
                                        ' 28 with a single pipe is open; otherwise ModelStatus 3
                                        ' or 4 means closed for both groups.
                                        If currentJct.NumberOfPipes = 1 Then isOpen = False Else If currentJct.ModelStatus = 3 Or currentJct.ModelStatus = 4 Then isOpen = False Else isOpen = True
                                    Case 28
                                        If currentJct.NumberOfPipes = 1 Then isOpen = True Else If currentJct.ModelStatus = 3 Or currentJct.ModelStatus = 4 Then isOpen = False Else isOpen = True
                                    Case Else
                                        ' For example, SpecialCondition 0 with ModelStatus 6 gives
                                        ' open, and SpecialCondition 0 with ModelStatus 1 gives
                                        ' closed.
                                        If currentJct.SpecialCondition = 2 Or currentJct.SpecialCondition = 6 Then isOpen = True Else If currentJct.ModelStatus = 0 Then isOpen = True Else If currentJct.ModelStatus = 6 Then isOpen = True Else isOpen = False
                                End Select
                                If selectTypeSelected = 1 And isOpen = True Then
                                    SetJctSelected(counter, SelectStatus)
                                ElseIf selectTypeSelected = 2 And isOpen = False Then
                                    SetJctSelected(counter, SelectStatus)
                                End If
                            Case 3 'Special Condition
                                If currentJct.SpecialCondition > 0 Then SetJctSelected(counter, SelectStatus)
                            Case 4 'Number Range
                                If currentJct.Number >= Start And currentJct.Number <= Stop1 Then SetJctSelected(counter, SelectStatus)
                            Case 5 'JCt Type
                                ' Inclusive type-code range set in the first Select Case, such as
                                ' 1 to 29 when the type value was 0.
                                If currentJct.JctType >= Start And currentJct.JctType <= Stop1 Then SetJctSelected(counter, SelectStatus)
                            Case 11 'User Output
                                If JctOutputVars(JctIndex) >= StartFloat And JctOutputVars(JctIndex) <= StopFloat Then SetJctSelected(counter, SelectStatus)

                            Case 20 'Notes
                                If currentJct.Notes.Contains(NoteSelectionText) Then SetJctSelected(counter, SelectStatus)
                            Case 12 'Sizing
                                Select Case subChoiceIndex
                                    Case subselectiontypeEnum.subselectionOptLevel 'opt level and group
                                        Select Case thirdChoiceIndex
                                            Case level3subselectiontypeEnum.level3subselectionOptNotOptimized 'Not Optimized
                                                ' Any level not above zero counts as not sized.
                                                If Not (currentJct.JctOptimizationLevel > 0) Then SetJctSelected(counter, SelectStatus)
                                            Case level3subselectiontypeEnum.level3subselectionOptCostOnly 'Cost Only ; not sizing
                                                If currentJct.JctOptimizationLevel = optlevelEnum.optlevelCostReportOnly Then SetJctSelected(counter, SelectStatus)
                                            Case level3subselectiontypeEnum.level3subselectionOptInObjective
                                                If currentJct.JctOptimizationLevel = optlevelEnum.optlevelCostInObjective Then
                                                    SetJctSelected(counter, SelectStatus)
                                                End If
                                        End Select
                                    Case subselectiontypeEnum.subselectionPumpConstraints
                                        ' Only pump junctions are tested; their constraint names
                                        ' are compared with the chosen set name.
                                        If currentJct.JctType = JunctionTypeEnum.PUMP Then
                                            numConstraints = currentJct.JPump.NumConstraints
                                            For indexValue = 1 To numConstraints
                                                If currentJct.JPump.ConstraintName(indexValue) = textInBox Then
                                                    SetJctSelected(counter, SelectStatus)
                                                    Exit For
                                                End If
                                            Next
                                        End If

                                    Case subselectiontypeEnum.subselectionCVConstraints
                                        If currentJct.JctType = JunctionTypeEnum.CONTROL_VALVE Then
                                            numConstraints = currentJct.JControlValve.NumConstraints
                                            For indexValue = 1 To numConstraints
                                                If currentJct.JControlValve.ConstraintName(indexValue) = textInBox Then
                                                    SetJctSelected(counter, SelectStatus)
                                                    Exit For
                                                End If
                                            Next
                                        End If

                                    Case subselectiontypeEnum.subselectionGenJctConstraints
                                        If currentJct.SpecificJunctionType.JctHasConstraints Then
                                            numConstraints = currentJct.SpecificJunctionType.NumConstraints
                                            For indexValue = 1 To numConstraints
                                                ' genJct is declared Object, so ConstraintName is
                                                ' resolved at run time on whatever specific type the
                                                ' junction has.
                                                genJct = currentJct.SpecificJunctionType
                                                If genJct.ConstraintName(indexValue) = textInBox Then
                                                    SetJctSelected(counter, SelectStatus)
                                                    Exit For
                                                End If
                                            Next

                                        End If
                                End Select
                            Case 6 'Bookmarks
                                If Bookmarks.GetBookmarkIndex(currentJct.Number, 1) > 0 Then SetJctSelected(counter, SelectStatus)
                            Case 9 'Group Name 
                                If WkspGroups.GetObjIndexInGroup(Start, objtypesEnum.objtypeJct, currentJct.Number, True, True) Then
                                    SetJctSelected(counter, SelectStatus)
                                End If
                            Case 22 ' Layer ID
                                If JctExistsInLayer(LayerID, currentJct.Number) Then
                                    SetJctSelected(counter, SelectStatus)
                                End If
                            Case 13 'Undefined
                                If currentJct.Defined = False Then SetJctSelected(counter, SelectStatus)
                            Case 14 'User Colored 'there is no junction user color
                            Case 15 'GSC Goal
                                If currentJct.IsGSCGoal Or currentJct.IsGSCVariable Then SetJctSelected(counter, SelectStatus)
                            Case 17 'Transient Data exists
                                If currentJct.TransientDataExists Then
                                    'Return True if any data is used or ignored in transient
                                    SetJctSelected(counter, SelectStatus)
                                End If


                        End Select
                        currentJct = Nothing
                    Next counter

                    ' Same ending as the pipe branch: clear the highlight, then show the list.
                    .SelectedIndex() = -1
                    .Visible = True

                End With
        End Select


    End Sub
    ''' <summary>
    ''' The count label is rebuilt from the list's current check state against MaxJctIndex.
    ''' </summary>
    Private Sub LST_ShowJcts_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_ShowJcts.SelectedIndexChanged

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub
    ''' <summary>
    ''' Pipe counterpart, counted against MaxPipeIndex.
    ''' </summary>
    Private Sub LST_ShowPipes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_ShowPipes.SelectedIndexChanged

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub
    ''' <summary>
    ''' Reloads the pipe list, passing LayerID, and re-ticks the pipes that were checked before.
    ''' Switching from Show Selected back to All therefore keeps the user's checks. Nothing happens
    ''' while LoadFlag is set or when MaxPipeIndex is 0.
    ''' </summary>
    Private Sub LoadPipesIntoListAndSelect()
        If EXE_Mode Then On Error Resume Next
        If Me.LoadFlag Or MaxPipeIndex = 0 Then Exit Sub
        Dim indexValue As Integer = Me.LST_ShowPipes.RENVEVIAList.Count
        Dim selectedItems As List(Of AFTListItem)
        Dim PipeList As RENVEVIACheckedListBox
        PipeList = Me.LST_ShowPipes
        ' Checked items are captured before the reload and reapplied afterwards by
        ' SelectItemsInListfromListOfAFTITems.
        selectedItems = SaveCheckedItemsInList(PipeList)
        Me.LST_ShowPipes = PipeList

        PipeList = Me.LST_ShowPipes
        ' Always loads with pipeListLoadType.All, whatever currentPipeListLoadType holds.
        LoadPipesIntoList(PipeList, False, False, False, pipeListLoadType.All, LayerID)
        Me.LST_ShowPipes = PipeList
        PipeList = Me.LST_ShowPipes
        SelectItemsInListfromListOfAFTITems(PipeList, selectedItems)
        Me.LST_ShowPipes = PipeList


        Me.LST_ShowPipes.SelectedIndex() = -1
        PipeList = Me.LST_ShowPipes
        Me.LBL_PipeCount.Text = BuildSelectedItemCountDescription(PipeList, MaxPipeIndex, "Selected:")
        Me.LST_ShowPipes = PipeList
    End Sub
    ''' <summary>
    ''' Junction counterpart of LoadPipesIntoListAndSelect. Its LoadJctsIntoList call passes False
    ''' as the eighth argument, where the AllowOnlyObjType setter passes True.
    ''' </summary>
    Private Sub LoadJctsIntoListAndSelect()
        Dim indexValue As Integer
        If EXE_Mode Then On Error Resume Next
        If (Me.LoadFlag) Or (MaxJctIndex = 0) Then Exit Sub
        indexValue = LST_ShowJcts.RENVEVIAList.Count
        Dim JctList As RENVEVIACheckedListBox
        Dim selectedItems As List(Of AFTListItem)
        JctList = LST_ShowJcts
        selectedItems = SaveCheckedItemsInList(JctList)
        LST_ShowJcts = JctList

        JctList = LST_ShowJcts
        LoadJctsIntoList(JctList, 0, False, 0, False, False, True, False, LayerID)
        LST_ShowJcts = JctList

        JctList = LST_ShowJcts
        SelectItemsInListfromListOfAFTITems(JctList, selectedItems)
        LST_ShowJcts = JctList



        LST_ShowJcts.SelectedIndex() = -1
        JctList = LST_ShowJcts
        LBL_JctCount.Text = BuildSelectedItemCountDescription(JctList, MaxJctIndex, "Selected:")
        LST_ShowJcts = JctList

    End Sub
    ''' <summary>
    ''' Deselect passes False, which arrives in SelectObjects as 0 and unchecks the matching
    ''' junctions; the wait cursor covers the object loop.
    ''' </summary>
    Private Sub BTN_Deselect_Junctions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Deselect_Junctions.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call SelectObjects(1, False)
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


    End Sub
    Private Sub BTN_Deselect_Pipes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Deselect_Pipes.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call SelectObjects(2, False)
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Checks matching junctions without touching the others, so several Select clicks with
    ''' different criteria add up.
    ''' </summary>
    Private Sub BTN_Select_Junctions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Select_Junctions.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call SelectObjects(1, True)
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub BTN_Select_Pipes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Select_Pipes.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call SelectObjects(2, True)
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Hiding the list during the loop avoids a redraw per item. SelectedIndex -1 clears the
    ''' highlight before the count is refreshed.
    ''' </summary>
    Private Sub BTN_SelectJcts_All_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectJcts_All.Click
        Dim counter As Integer
        With LST_ShowJcts
            .Visible = False
            For counter = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
                .SetItemChecked(counter, True)
            Next
            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub
    ''' <summary>
    ''' GetItemChecked(i) Xor True flips each check: a checked item becomes unchecked and the
    ''' reverse.
    ''' </summary>
    Private Sub BTN_SelectJcts_Invert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectJcts_Invert.Click

        Dim counter As Integer

        With LST_ShowJcts
            .Visible = False
            For counter = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
                .SetItemChecked(counter, .GetItemChecked(counter) Xor True)
            Next
            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub
    Private Sub BTN_SelectJcts_None_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectJcts_None.Click

        Dim counter As Integer
        With LST_ShowJcts
            .Visible = False
            For counter = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
                .SetItemChecked(counter, False)
            Next
            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub
    ''' <summary>
    ''' Pipe counterparts of the three junction buttons above, applied to every item currently in
    ''' LST_ShowPipes.
    ''' </summary>
    Private Sub BTN_SelectPipes_All_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_All.Click

        Dim counter As Integer
        With LST_ShowPipes
            .Visible = False
            For counter = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
                .SetItemChecked(counter, True)
            Next
            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub
    Private Sub BTN_SelectPipes_Invert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_Invert.Click

        Dim counter As Integer
        With LST_ShowPipes
            .Visible = False
            For counter = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
                .SetItemChecked(counter, .GetItemChecked(counter) Xor True)
            Next
            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub
    Private Sub BTN_SelectPipes_None_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_None.Click

        Dim counter As Integer

        With LST_ShowPipes
            .Visible = False
            For counter = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
                .SetItemChecked(counter, False)
            Next
            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub
    ''' <summary>
    ''' When one radio button is picked, both raise CheckedChanged because the old one becomes
    ''' unchecked. Only the call from the newly checked button does any work, so the list is rebuilt
    ''' once. Show Selected removes unchecked items from the list, while All reloads the whole list
    ''' and re-ticks the saved items.
    ''' </summary>
    Private Sub OPT_DisplayJcts_Selected_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_DisplayJcts_All.CheckedChanged, OPT_DisplayJcts_Selected.CheckedChanged

        If CType(sender, System.Windows.Forms.RadioButton).Checked Then
            ' From here on, errors are skipped in EXE_Mode.
            If EXE_Mode Then On Error Resume Next
            If OPT_DisplayJcts_Selected.Checked Then
                RemoveListBoxUnselectedItems(LST_ShowJcts)
            Else
                LoadJctsIntoListAndSelect()
            End If
            LST_ShowJcts.SelectedIndex() = -1
            LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        End If
    End Sub

    ''' <summary>
    ''' Pipe version of the same switch.
    ''' </summary>
    Private Sub OPT_DisplayPipes_Selected_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_DisplayPipes_All.CheckedChanged, OPT_DisplayPipes_Selected.CheckedChanged

        If CType(sender, System.Windows.Forms.RadioButton).Checked Then
            If EXE_Mode Then On Error Resume Next

            If OPT_DisplayPipes_Selected.Checked Then
                RemoveListBoxUnselectedItems(LST_ShowPipes)
            Else
                LoadPipesIntoListAndSelect()
            End If
            LST_ShowPipes.SelectedIndex() = -1
            LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

        End If
    End Sub

    ''' <summary>
    ''' The dialog opens on the current swatch color, and Cancel leaves the swatch unchanged. The
    ''' swatch's BackColor is the color that SelectObjects matches pipes against.
    ''' </summary>
    Private Sub BTN_SetColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SetColors.Click
        Dim result As System.Windows.Forms.DialogResult
        With FORMMDI.CMDialogColor
            .Color = LBL_PipeColor.BackColor
            .FullOpen = True
            result = .ShowDialog
            If result = Windows.Forms.DialogResult.Cancel Then
                'NOP
            Else
                LBL_PipeColor.BackColor = .Color
            End If
        End With

    End Sub

    ''' <summary>
    ''' Reloads the pipe list only when a reload is requested and the requested load type differs
    ''' from currentPipeListLoadType. It does not update currentPipeListLoadType, which the callers
    ''' set, and unlike LoadPipesIntoListAndSelect it does not save and restore checks.
    ''' </summary>
    Private Sub reloadPipeList(ByVal mustReload As Boolean, ByVal loadType As pipeListLoadType)
        If mustReload = True Then
            If Not loadType = currentPipeListLoadType Then
                LoadPipesIntoList(LST_ShowPipes, False, False, False, loadType, LayerID)
            End If
        End If

    End Sub

End Class
