' Lists each junction whose custom-component status is flagged as changed or as not in the
' library, lets the user pick an action for each one, and applies those choices when OK is
' pressed. On load, junction indexes are sorted by junction number and one grid row is added per
' flagged junction, with its JctObj index kept in RowData. After that the grid is formatted. Only
' the Action column can be edited: its drop-down is built from the row's status, and two Set All
' buttons overwrite the Action text of every row with a given status. The OK handler reads actions
' back by matching cell text against GetActionText, so the action names must stay identical across
' GetActionText, the combos and the grid.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Friend Class DBVerify_Form
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True only by Cancel, and reset to False on load and at the end of a completed OK, so
    ''' callers can read it after the dialog has closed.
    ''' </summary>
    Friend Cancelled As Boolean

    ''' <summary>
    ''' Parallel 1-based arrays filled by SortPipesAndJunctions. The Tags arrays hold object numbers
    ''' and the Indexes arrays hold the matching positions in PipeObj or JctObj, and each pair is
    ''' sorted together, so walking an Indexes array visits objects in number order. Element 0 is
    ''' unused.
    ''' </summary>
    Private PipeTags() As Integer
    Private PipeIndexes() As Integer
    Private JctTags() As Integer
    Private JctIndexes() As Integer
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer

    ''' <summary>
    ''' Column positions in GRD_Objects. Their order must match the tab-separated fields built in
    ''' LoadJunctionData, because AddItem fills columns from left to right.
    ''' </summary>
    Private Enum gridcolEnum
        gridcolAction = 0
        gridcolStatus
        gridcolCustomName
        gridcolNumber
        gridcolType
        gridcolName
    End Enum

    ''' <summary>
    ''' These numbers are also the item values given to the Set All combos, which are cast straight
    ''' back to this enum. actionEnd names the last value so GetActionFromText can loop over all of
    ''' them.
    ''' </summary>
    Private Enum ActionEnum
        actionDisconnect = 0
        actionKeepName
        actionUpdateJct
        actionAddToDatabase
        actionEnd = actionAddToDatabase
    End Enum

    ''' <summary>
    ''' F1 opens the help file through the same handler as the Help button. Ctrl+K is tested first,
    ''' so that key combination does nothing here.
    ''' </summary>
    Private Sub DatabaseVerificationForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        'Captures the Control Key
        If eventArgs.Modifiers = Keys.Control And _
                eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Returns the pipe-separated choice list the grid shows as the Action drop-down. A changed
    ''' junction can only be updated or disconnected; a junction missing from the library can be
    ''' added, disconnected or kept. Any other status leaves the result as Nothing.
    ''' </summary>
    Private Function AvailableActionsCombo(ByRef Status As customjctstatusEnum) As Object
        If EXE_Mode Then On Error Resume Next

        Dim ComboSep As String = "|"

        Select Case Status
            Case customjctstatusEnum.customjctstatusDataChanged
                AvailableActionsCombo = GetActionText(ActionEnum.actionUpdateJct) & _
                                            ComboSep & _
                                            GetActionText(ActionEnum.actionDisconnect)

            Case customjctstatusEnum.customjctstatusNotInDatabase
                AvailableActionsCombo = GetActionText(ActionEnum.actionAddToDatabase) & _
                                            ComboSep & _
                                            GetActionText(ActionEnum.actionDisconnect) & _
                                            ComboSep & _
                                            GetActionText(ActionEnum.actionKeepName)
        End Select

    End Function

    ''' <summary>
    ''' Must run after the rows are loaded, because AutoSize and the back-color range use the
    ''' current row and column counts. AutoSize skips column 0, which gets a fixed width in the load
    ''' handler; its data cells get the highlight color to mark them as the editable ones.
    ''' </summary>
    Private Sub FormatGrid()
        If EXE_Mode Then On Error Resume Next

        Dim J As Integer

        With GRD_Objects
            .TextMatrix(0, gridcolEnum.gridcolAction) = "Action"
            .TextMatrix(0, gridcolEnum.gridcolStatus) = "Status"
            .TextMatrix(0, gridcolEnum.gridcolCustomName) = "Custom" & vbCrLf & "Name"
            .TextMatrix(0, gridcolEnum.gridcolNumber) = "Jct #"
            .TextMatrix(0, gridcolEnum.gridcolType) = "Jct" & vbCrLf & "Type"
            .TextMatrix(0, gridcolEnum.gridcolName) = "Jct" & vbCrLf & "Name"

            For J = 0 To .Cols - 1
                .FixedAlignment(J) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(J) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
            Next J
            .AutoSize(1, .Cols - 1)

            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 0, .Rows - 1, 0) = GetHighlightColor()
            'Setting the first column to be interactive
        End With
    End Sub

    ''' <summary>
    ''' Maps grid text back to an action by comparing it with each GetActionText result in turn. If
    ''' no text matches, the function returns its default value 0, which is actionDisconnect.
    ''' </summary>
    Private Function GetActionFromText(ByRef localText As String) As ActionEnum
        If EXE_Mode Then On Error Resume Next

        Dim J As ActionEnum

        For J = ActionEnum.actionDisconnect To ActionEnum.actionEnd
            If localText = GetActionText(J) Then
                GetActionFromText = J
                Exit For
            End If
        Next J
    End Function

    ''' <summary>
    ''' Only the four enum values have text; any other value returns Nothing.
    ''' </summary>
    Private Function GetActionText(ByRef LocalAction As ActionEnum) As String
        Select Case LocalAction
            Case ActionEnum.actionDisconnect
                GetActionText = "Disconnect"
            Case ActionEnum.actionKeepName
                GetActionText = "Keep Name"
            Case ActionEnum.actionUpdateJct
                GetActionText = "Update Junction"
            Case ActionEnum.actionAddToDatabase
                GetActionText = "Add To Library"
        End Select
    End Function

    ''' <summary>
    ''' Walks JctIndexes instead of JctObj so rows appear in junction-number order, and adds a row
    ''' only when CustomJctStatusFlag is nonzero. The starting action is Update Junction for changed
    ''' data and Keep Name for a junction not in the library. Fields are joined with tabs because
    ''' AddItem splits on tabs into columns. The JctObj index goes into the new row's RowData, and
    ''' every later handler looks the junction up from there.
    ''' </summary>
    Private Sub LoadJunctionData()
        If EXE_Mode Then On Error Resume Next

        Dim localText As String
        Dim J As Integer
        For J = 1 To MaxJctIndex
            With JctObj(JctIndexes(J))
                If .CustomJctStatusFlag Then
                    If .CustomJctStatusFlag = customjctstatusEnum.customjctstatusDataChanged Then
                        localText = GetActionText(ActionEnum.actionUpdateJct) & vbTab & "Data Changed"
                    ElseIf .CustomJctStatusFlag = customjctstatusEnum.customjctstatusNotInDatabase Then
                        localText = GetActionText(ActionEnum.actionKeepName) & vbTab & "Not In Library"
                    End If
                    localText = localText & vbTab & .CustomName
                    localText = localText & vbTab & "J" & ToSTR(.Number)
                    localText = localText & vbTab & JunctionTypeText(.JctType)
                    localText = localText & vbTab & .Name

                    GRD_Objects.AddItem(localText)
                    GRD_Objects.RowData(GRD_Objects.Rows - 1) = JctIndexes(J)
                End If
            End With
        Next J
    End Sub

    ''' <summary>
    ''' Each item's value is the ActionEnum number of its text (3 Add, 0 Disconnect, 1 Keep Name, 2
    ''' Update). The Set All handlers cast SelectedItem.value to ActionEnum and turn it back into
    ''' text with GetActionText, so these must agree.
    ''' </summary>
    Private Sub LoadSetAllCombos()
        With CMB_SetAllNotFound
            .BindStart()
            .RENVEVIAListAdd(GetActionText(ActionEnum.actionAddToDatabase), 3)
            .RENVEVIAListAdd(GetActionText(ActionEnum.actionDisconnect), 0)
            .RENVEVIAListAdd(GetActionText(ActionEnum.actionKeepName), 1)
            .BindEnd()
            .SelectedItem = .RENVEVIAList(2)
        End With

        With CMB_SetAllChanged
            .BindStart()
            .RENVEVIAListAdd(GetActionText(ActionEnum.actionUpdateJct), 2)
            .RENVEVIAListAdd(GetActionText(ActionEnum.actionDisconnect), 0)
            .BindEnd()
            .SelectedItem = .RENVEVIAList(0)
        End With

    End Sub

    ''' <summary>
    ''' For each requested type that has at least one object, rebuilds its Tags and Indexes arrays
    ''' with MaxIndex + 1 slots and sorts them as a pair by object number. With a count of 0 the
    ''' arrays are left as they were, and LoadJunctionData's loop then runs no times.
    ''' </summary>
    Private Sub SortPipesAndJunctions(ByRef LocalObjType As objtypesEnum)
        If EXE_Mode Then On Error Resume Next

        Dim ObjectIndex As Integer

        If LocalObjType = objtypesEnum.objtypePipe Or LocalObjType = objtypesEnum.objtypeBoth Then
            If MaxPipeIndex > 0 Then
                ReDim PipeTags(MaxPipeIndex)
                ReDim PipeIndexes(MaxPipeIndex)

                For ObjectIndex = 1 To MaxPipeIndex
                    PipeTags(ObjectIndex) = PipeObj(ObjectIndex).Number
                    PipeIndexes(ObjectIndex) = ObjectIndex
                Next ObjectIndex

                Sort_Integer_Array_With_IntegerData(PipeTags, PipeIndexes, MaxPipeIndex, False)
            End If
        End If

        If LocalObjType = objtypesEnum.objtypeJct Or LocalObjType = objtypesEnum.objtypeBoth Then
            If MaxJctIndex > 0 Then
                ReDim JctTags(MaxJctIndex)
                ReDim JctIndexes(MaxJctIndex)

                For ObjectIndex = 1 To MaxJctIndex
                    JctTags(ObjectIndex) = JctObj(ObjectIndex).Number
                    JctIndexes(ObjectIndex) = ObjectIndex
                Next ObjectIndex

                Sort_Integer_Array_With_IntegerData(JctTags, JctIndexes, MaxJctIndex, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes without changing any junction.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call HelpLinks(HelpEnum.Database_Verification_Window).OpenHelpFile()
    End Sub
    ''' <summary>
    ''' The first pass groups Update and Add rows by custom name, so each library entry is looked
    ''' up once. Disconnect is applied after the confirm prompt. The second pass runs after the
    ''' dialog closes.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next

        Dim CancelClick As Boolean
        Dim ActionFlag As Boolean
        Dim RedrawFlag As Boolean

        Dim J As Integer
        Dim K As Integer
        Dim NewAction As ActionEnum
        Dim JctIndex As Integer
        Dim JctCustomName As String
        Dim NewCustomIndex As Integer
        Dim NewCustomNames() As String
        Dim JctListArray() As DynamicArray
        Dim NumJcts As Integer
        Dim FoundItem As Integer
        Dim ErrorCode As Integer
        Dim GrpCntr As Integer
        Dim NumJctsInGrp As Integer
        Dim JctArray() As Integer

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        NumJcts = 0
        With GRD_Objects
            For J = 1 To .Rows - 1
                NewAction = GetActionFromText(.TextMatrix(J, gridcolEnum.gridcolAction))
                JctIndex = CType(.RowData(J), Integer)
                Select Case NewAction
                    Case ActionEnum.actionDisconnect
                        ' Disconnect and Update set ActionFlag, which later marks the model as not
                        ' saved. Add To Library and Keep Name do not set it.
                        ActionFlag = True

                    Case ActionEnum.actionKeepName
                        'Do Nothing

                    Case ActionEnum.actionUpdateJct, ActionEnum.actionAddToDatabase
                        If NewAction = ActionEnum.actionUpdateJct Then
                            RedrawFlag = True
                            ActionFlag = True
                        End If
                        ' Groups are keyed on exact custom-name match and store only junction
                        ' indexes. Example: rows named A (Update), B (Add) and A (Add) give
                        ' NumJcts 2, with group 1 holding both A junctions and group 2 holding B.
                        FoundItem = 0
                        For K = 1 To NumJcts
                            If (NewCustomNames(K) = JctObj(JctIndex).CustomName) Then
                                FoundItem = K
                                Exit For
                            End If
                        Next K
                        If FoundItem = 0 Then
                            'New Custom Name, so create the sort array
                            NumJcts = NumJcts + 1
                            FoundItem = NumJcts

                            ' Both arrays grow by one slot per new name and stay 1-based; slot 0
                            ' is never used.
                            ReDim Preserve NewCustomNames(NumJcts)
                            ReDim Preserve JctListArray(NumJcts)
                            JctListArray(NumJcts) = New DynamicArray
                        End If
                        NewCustomNames(FoundItem) = JctObj(JctIndex).CustomName
                        JctListArray(FoundItem).AddElement(JctIndex, -1)
                End Select
            Next J
        End With

        ' Runs only when some row is Update. The cursor is restored for the prompt, and if
        ' UserCancelCheck returns True the handler exits with the dialog still open and no
        ' junction changed. Otherwise ClearOutputWindows runs before any junction data is touched.
        If RedrawFlag Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            CancelClick = True
            If UserCancelCheck(CancelClick, False) Then Exit Sub
            CancelClick = False
            Call ClearOutputWindows(CancelClick, True, False, False, False)
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If

        ' Disconnect is applied before the form closes. The custom name becomes "None" and the
        ' status becomes OK, so these junctions are no longer flagged.
        With GRD_Objects
            For J = 1 To .Rows - 1
                If GetActionFromText(.TextMatrix(J, gridcolEnum.gridcolAction)) = ActionEnum.actionDisconnect Then
                    JctIndex = CType(.RowData(J), Integer)
                    JctObj(JctIndex).CustomName = "None"
                    JctObj(JctIndex).CustomJctStatusFlag = customjctstatusEnum.customjctstatusOK
                End If
            Next J
        End With

        ' The form is closed and pending messages are processed before the library work starts.
        ' DialogResult and Cancelled are set only after every group has been handled.
        Me.Close()
        System.Windows.Forms.Application.DoEvents()

        If ActionFlag Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        ' Each group's branch depends on whether GetCustomCompIndex finds its name (0 means not
        ' found), not on the action chosen. An Update group whose name is not found is added to
        ' the library, and an Add group whose name already exists is updated.
        For J = 1 To NumJcts
            NewCustomIndex = GetCustomCompIndex(NewCustomNames(J))
            If NewCustomIndex = 0 Then
                'Add the Custom Name to the Library
                JctIndex = JctListArray(J)(1)
                If JctIndex > 0 Then
                    JctCustomName = JctObj(JctIndex).CustomName
                    Call AddCustomCompData(2, JctIndex, JctCustomName, 0, ErrorCode)
                    If ErrorCode = 0 Then
                        For K = 1 To JctListArray(J).NumElements
                            If JctListArray(J)(K) > 0 Then JctObj(JctListArray(J)(K)).CustomJctStatusFlag = customjctstatusEnum.customjctstatusOK
                        Next K
                    End If
                End If
            Else
                ' Copies the group into a 1-based Integer array with its count for
                ' UpdateCustomJcts. Afterwards every junction in the group is marked OK.
                NumJctsInGrp = JctListArray(J).NumElements
                ReDim JctArray(NumJctsInGrp)
                For GrpCntr = 1 To NumJctsInGrp
                    JctArray(GrpCntr) = JctListArray(J)(GrpCntr)
                Next GrpCntr
                Call UpdateCustomJcts(NewCustomIndex, NumJctsInGrp, JctArray, True, True)
                For GrpCntr = 1 To NumJctsInGrp
                    JctObj(JctArray(GrpCntr)).CustomJctStatusFlag = customjctstatusEnum.customjctstatusOK
                Next GrpCntr
            End If
            ' Releases the group's list once it has been handled.
            JctListArray(J) = Nothing
        Next J

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Cancelled = False
    End Sub

    ''' <summary>
    ''' Rewrites the Action text of every row whose junction is flagged Data Changed, using the
    ''' combo's chosen action, and leaves Not In Library rows alone. Nothing changes in the model
    ''' until OK reads the grid.
    ''' </summary>
    Private Sub BTN_SetAllChanged_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAllChanged.Click
        If EXE_Mode Then On Error Resume Next

        Dim J As Integer
        Dim ActionFlag As ActionEnum

        ActionFlag = CMB_SetAllChanged.SelectedItem.value

        With GRD_Objects
            For J = 1 To .Rows - 1
                If JctObj(.RowData(J)).CustomJctStatusFlag = customjctstatusEnum.customjctstatusDataChanged Then .TextMatrix(J, gridcolEnum.gridcolAction) = GetActionText(ActionFlag)
            Next J
        End With
    End Sub

    ''' <summary>
    ''' Same as the Data Changed version, but applies only to rows whose junction is flagged Not In
    ''' Library.
    ''' </summary>
    Private Sub BTN_SetAllNotFound_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAllNotFound.Click
        If EXE_Mode Then On Error Resume Next

        Dim J As Integer
        Dim ActionFlag As ActionEnum

        ActionFlag = CMB_SetAllNotFound.SelectedItem.value

        With GRD_Objects
            For J = 1 To .Rows - 1
                If JctObj(.RowData(J)).CustomJctStatusFlag = customjctstatusEnum.customjctstatusNotInDatabase Then .TextMatrix(J, gridcolEnum.gridcolAction) = GetActionText(ActionFlag)
            Next J
        End With
    End Sub

    ''' <summary>
    ''' The call order matters. Sorting fills JctIndexes, which LoadJunctionData reads, and
    ''' FormatGrid must come after the rows it formats. Enter triggers BTN_OK only when
    ''' GeneralPref.EnterToCloseForm is set.
    ''' </summary>
    Private Sub DatabaseVerificationForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
        AddOrRemoveControlBox(Me, False)
        Cancelled = False
        With GRD_Objects
            .Clear()
            .Cols = 6
            .Rows = 1
            .AllowSorting = False
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        End With

        Call LoadSetAllCombos()
        Call SortPipesAndJunctions(objtypesEnum.objtypeJct)
        Call LoadJunctionData()
        Call FormatGrid()
        Call SizeGridGeneric(GRD_Objects, 10, 0, False, False)
        GRD_Objects.ColWidth(0) = 115
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Puts the highlight color back on the Action cell after it has been edited, and clears the
    ''' focus fields.
    ''' </summary>
    Private Sub GRD_Objects_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Objects.AfterEdit
        GRD_Objects.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col) = GetHighlightColor()
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub

    ''' <summary>
    ''' Row 0 is the header, and every column except Action is read-only. For an Action cell, the
    ''' drop-down is rebuilt from that row's junction status just before editing, so each row offers
    ''' only its own choices.
    ''' </summary>
    Private Sub GRD_Objects_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Objects.BeforeEdit
        If EXE_Mode Then On Error Resume Next

        Dim Status As customjctstatusEnum

        With GRD_Objects
            If eventArgs.Row = 0 Then
                eventArgs.Cancel = True
            Else
                Select Case eventArgs.Col
                    Case gridcolEnum.gridcolAction
                        Status = JctObj(.RowData(eventArgs.Row)).CustomJctStatusFlag
                        .ComboList = AvailableActionsCombo(Status)
                    Case Else
                        eventArgs.Cancel = True
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each wheel step moves the top row by five. Scrolling up happens only while TopRow is at
    ''' least 1, and scrolling down only while the last visible row is below Rows.
    ''' </summary>
    Private Sub GRD_Objects_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Objects.MouseWheel
        With GRD_Objects
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
End Class
