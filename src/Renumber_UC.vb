''' <summary>
''' A user control for renumbering that keeps a list of tag changes, each holding an object type, an
''' old tag and a new tag, which other code adds through AddTagChange and empties through
''' ClearTagChanges. When the close button is clicked, output windows and graphs are cleared, the
''' model is marked unsaved and renumber mode is switched off. If any changes were recorded, they
''' are pushed to the undo manager as a single renumber action and the sizing panel is reloaded. The
''' next-number and increment text boxes are each kept to a whole number from 1 to 99999.
''' </summary>
Friend Class Renumber_UC
    ''' <summary>
    ''' Entries are stored in the order they are added and stay here until the close button hands
    ''' the whole list to the undo manager.
    ''' </summary>
    Private TagChanges As New List(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer, Integer))
    Friend Sub AddTagChange(ObjType As UndoRedoMgr.actionObjTypeEnum, OldTag As Integer, NewTag As Integer)
        TagChanges.Add(Tuple.Create(ObjType, OldTag, NewTag))
    End Sub

    ''' <summary>
    ''' Without this call, entries from earlier calls would also go into the next renumber undo
    ''' action when the control is closed.
    ''' </summary>
    Friend Sub ClearTagChanges()
        TagChanges.Clear()
    End Sub

    Private Sub BTN_CloseRenumber_Click(sender As Object, e As EventArgs) Handles BTN_CloseRenumber.Click

        Dim blnDialogs = False : Dim blnCalcInit = True : Dim blnCalcTimeSeries = False : Dim blnSystemChange = False : Dim blnQualityTraceInit = False
        ' Of the five flags, only blnCalcInit is True.
        ClearOutputWindows(blnDialogs, blnCalcInit, blnCalcTimeSeries, blnSystemChange, blnQualityTraceInit)

        FormGraphTabber.ClearGraphs(True)

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

        FORMMDI(FrmMain_MDILoadedForms.MDI_HeadlossGradientGraph) = False

        WorkspaceChangeFlag = True

        FORMMDI.SetForRenumber(False)

        ' A close with no recorded changes skips all undo and sizing work, but the output clearing
        ' and unsaved flag above still happen.
        If TagChanges.Count > 0 Then
            GlobalDeclarations.UndoRedoManager.AddAction_Renumber(TagChanges, UndoRedoMgr.ActionSetTypeEnum.actionSetRenumber)
            GlobalDeclarations.UndoRedoManager.FinalizeUndoSet()

            ChangeMenus(1)

            FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workpaceRenumber)

            ' The sizing undo and redo lists are emptied only after the panel has reloaded for the
            ' renumber.
            GlobalDeclarations.UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
            GlobalDeclarations.UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub TXT_NextNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_NextNumber.KeyDown

        If Not IsNumeric(e.KeyValue) Then
            e.Handled = True
            Exit Sub
        End If


    End Sub

    Private Sub TXT_NextNumber_Leave(sender As Object, e As EventArgs) Handles TXT_NextNumber.Leave

        ' TextChanged can leave the box empty, so leaving it puts back a value of 1.
        If TXT_NextNumber.Text.Length = 0 Then TXT_NextNumber.Text = 1

    End Sub

    Private Sub TXT_NextNumber_TextChanged(sender As Object, e As EventArgs) Handles TXT_NextNumber.TextChanged

        With TXT_NextNumber
            ' Non-digits are stripped only when the whole text is not numeric. For example, "12a3"
            ' becomes "123" and "abc" becomes empty, while "-5" passes IsNumeric unchanged and is
            ' then clamped below.
            If Not IsNumeric(.Text) Then
                ' If the entire string is not numbers and characters are entered remove invalid charactors (ie.. - + ^ ... etc)
                Dim Str As String = ""

                For Each StrC As Char In .Text
                    If IsNumeric(StrC) Then Str &= StrC
                Next

                If Not IsNumeric(Str) Then
                    ' Clear Input string if no valid chars
                    .Text = ""
                Else
                    ' Remove invalid chars
                    .Text = Str
                End If
            End If

            ' Check for numbers not above limit when there is data
            If .Text.Length <> 0 Then
                ' Values are clamped so that "150000" becomes 99999 and "0" or "-5" becomes 1.
                ' Setting Text raises TextChanged again, and that second pass finds valid text and
                ' changes nothing.
                If CInt(.Text) > 99999 Then .Text = 99999
                If CInt(.Text) < 1 Then .Text = 1
            End If

            ' Puts the caret back at the end, since rewriting Text would otherwise move it.
            .SelectionStart = .Text.Length

        End With

    End Sub

    Private Sub TXT_RenumberIncrement_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_RenumberIncrement.KeyDown

        If Not IsNumeric(e.KeyValue) Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TXT_RenumberIncrement_Leave(sender As Object, e As EventArgs) Handles TXT_RenumberIncrement.Leave

        If TXT_RenumberIncrement.Text.Length = 0 Then TXT_RenumberIncrement.Text = 1

    End Sub

    Private Sub TXT_RenumberIncrement_TextChanged(sender As Object, e As EventArgs) Handles TXT_RenumberIncrement.TextChanged

        With TXT_RenumberIncrement

            ' Uses the same stripping and the same 1 to 99999 clamp as the next-number box.
            If Not IsNumeric(.Text) Then
                ' If the entire string is not numbers and characters are entered remove invalid charactors (ie.. - + ^ ... etc)
                Dim Str As String = ""

                For Each StrC As Char In .Text
                    If IsNumeric(StrC) Then Str &= StrC
                Next

                If Not IsNumeric(Str) Then
                    ' Clear Input string if no valid chars
                    .Text = ""
                Else
                    ' Remove invalid chars
                    .Text = Str
                End If
            End If

            ' Check for numbers not above limit when there is data
            If .Text.Length <> 0 Then
                If CInt(.Text) > 99999 Then .Text = 99999
                If CInt(.Text) < 1 Then .Text = 1
            End If

            .SelectionStart = .Text.Length

        End With

    End Sub

    Private Sub WrkspaceRenumberUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' When the preference is set, pressing Enter activates the close button and so runs its
        ' full close and undo logic.
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_CloseRenumber

        Else
            Me.AcceptButton = Nothing

        End If

        SetFonts(Me)

    End Sub


End Class
