Option Compare Text

Partial Friend Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Grid Event Routines "

    '==========================================================================================

    'Sets grid's Combo List and whether or not editing is allowed when a cell is clicked in grid
    Private Sub GRD_SpecificPipeChanges_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) _
            Handles GRD_SpecificPipeChanges.BeforeEdit
        Dim Col, Row As Integer, DoNothing As Integer

        eventArgs.Cancel = False 'ensures false by default

        With GRD_SpecificPipeChanges
            ' Cleared first so that a list from a previously edited cell never carries over to a
            ' cell without a combo.
            .ComboList = "" 'resets combo list

            Col = eventArgs.Col
            Row = eventArgs.Row

            ' Column 1 exits with Cancel still False and an empty combo list, so it stays editable
            ' as plain text.
            If Col = 1 Then 'If ID Column
                'Clear focus on col and row variables
                ColOnFocusGEHT = 0
                RowOnFocusGEHT = 0
            Else
                'Compute cancel logic
                'If not the Code column Cancel = True so cannot edit()
                If (Col <> 1) And (Col <> 2) Then eventArgs.Cancel = True

                'If the row's data is zero then don't allow editing or combo box display
                If .RowData(eventArgs.Row) = 0 Then eventArgs.Cancel = True

                'Compute ComboList variable if needed
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, Col, Row, Col) <> geEditGridComboBoxesEnum.gePipeNoCombo Then
                    'Determine correct DoNothing behavior
                    DoNothing = 0 'Default

                    ' The cell's Data value picks the combo kind. DoNothing becomes 1 only when
                    ' the first pipe, PipeObj(0), has nothing for that option, so the list builder
                    ' can leave that option out.
                    Select Case .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, Col, Row, Col)
                        Case geEditGridComboBoxesEnum.gePipeShowOnWorkspaceCombo 'special already fixed values for ShowName Switch
                            'Remove ShowOnWorkspace option from grid combobox if user already selected
                            If PipeObj(0).ShowNameNum = 0 Then DoNothing = 1
                        Case geEditGridComboBoxesEnum.gePipeDesignLimitsCombo
                            If PipeObj(0).NumDesignAlerts = 0 Then DoNothing = 1
                        Case geEditGridComboBoxesEnum.gePipeConstraintsCombo
                            If PipeObj(0).NumConstraints = 0 Then DoNothing = 1
                        Case geEditGridComboBoxesEnum.gePipeNotesCombo
                            If CommonStrings.EmptyString(PipeObj(0).Notes) Then DoNothing = 1

                        Case geEditGridComboBoxesEnum.gePipeCostDBCombo
                            ' VB's Or does not short-circuit, so IsAllCostDBsSelected and
                            ' NumCostDBsUsed are both evaluated every time.
                            If PipeObj(0).IsAllCostDBsSelected() Or PipeObj(0).NumCostDBsUsed = 0 Then DoNothing = 1
                    End Select

                    .ComboList = CommonStrings.FillGEPipeGridComboLists(GRD_SpecificPipeChanges.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, Col, Row, Col), DoNothing)
                Else
                    'Cancel edit
                    eventArgs.Cancel = True
                End If
            End If
        End With
    End Sub

#End Region


End Class
