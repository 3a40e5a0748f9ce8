' Declares the form's private enums and handles editing and sorting in the GRD_CostApply grid. The
' ValidateEdit handler reads a cell-type code stored in each cell's data and checks only
' multiplier and start/stop cells, cancelling the edit with a warning when a check fails. A start
' row's value is compared against the row directly below it, and an end row's against the row
' above. The two sort options set the shared mvarJctSortType, rebuild the grid, then reapply the
' expand/collapse choice.
#Region " Imports "
Imports System
Imports System.Windows.Forms
#End Region

Partial Friend Class CostApplicationMgr_Form
    Inherits System.Windows.Forms.Form

#Region " Enums "
    ''' <summary>
    ''' catMax shares the value of catService (5), so it marks the last category.
    ''' </summary>
    Private Enum catEnum
        catNone
        catCostDBs
        catEnergyCostDBs
        catMultipliers
        catMaxCostGroups
        catService
        catMax = catService
    End Enum

    ''' <summary>
    ''' Negative codes belong to database selection and description cells, zero to plain cells, and
    ''' positive codes to editable values; the validator below checks only celltypeMult and
    ''' celltypeStartStop.
    ''' </summary>
    Private Enum celltypeEnum
        celltypeDBSelect_True = -5
        celltypeDBSelect_False = -4
        celltypeDBAll_True = -3
        celltypeDBAll_False = -2
        celltypeDBDesc = -1
        celltypeNone = 0
        celltypeDropDown = 1
        celltypeMult = 2
        celltypeStartStop = 3
    End Enum

    Private Enum cngtypeEnum
        chngtypeCurrentData
        chngtypeResetDefaults
    End Enum

    Private Enum CstGrpChngEnum
        CstGrpChngNoChange
        CstGrpChngToNewGroup
        CstGrpChngToNone
    End Enum

    Private Enum jctsortEnum
        jctsortByType
        jctsortByNumber
    End Enum

#End Region

#Region " Private variables "
#End Region


    Private Sub GRD_CostApply_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_CostApply.ValidateEdit
        If EXE_Mode Then
            ' In EXE_Mode a runtime error in the checks is skipped and execution continues;
            ' otherwise it propagates.
            On Error Resume Next
        End If

        Dim intCellType As celltypeEnum
        Dim strCellTypeID As String
        Dim strErrMsg As String
        Dim strText As String
        Dim snglComp As Single
        Dim strCompText As String

        strErrMsg = ""

        With GRD_CostApply
            intCellType = CType(CommonControls.GetGridCellDataInteger(GRD_CostApply, e.Row, e.Col), celltypeEnum)

            Select Case intCellType

                Case celltypeEnum.celltypeMult
                    strText = .EditText
                    If Not IsNumeric(strText) Then
                        strErrMsg = "Only real values are allowed for a cost multiplier."
                    ElseIf Val(strText) < 0 Then
                        strErrMsg = "Only positive values are allowed for a cost multiplier."
                    End If

                Case celltypeEnum.celltypeStartStop
                    strText = .EditText
                    ' A blank start/stop time is allowed and skips every check.
                    If Not String.IsNullOrEmpty(strText) Then
                        If Not IsNumeric(strText) Then
                            strErrMsg = "Only real values are allowed for a start/stop time."
                        ElseIf Val(strText) < 0 Then
                            strErrMsg = "Only positive values are allowed for a start/stop time."
                        Else
                            ' The row's ID maps to "S" for a start row or "E" for an end row, and
                            ' each start row sits directly above its end row.
                            strCellTypeID = GetItemStringFromID(CStr(.RowData(e.Row)))
                            Select Case strCellTypeID
                                Case "S"
                                    strCompText = .TextMatrix(e.Row + 1, e.Col)
                                    ' If the partner cell is blank, no ordering check is made; for
                                    ' example a start of 8 against an end of 5 is rejected, and
                                    ' equal times are rejected as well.
                                    If Not String.IsNullOrEmpty(strCompText) Then
                                        snglComp = CommonNumbers.CSingle(strCompText, False, False)
                                        If CommonNumbers.CSingle(strText, False, False) >= snglComp Then
                                            strErrMsg = "The starting time must be before the ending time."
                                        End If
                                    End If

                                Case "E"
                                    strCompText = .TextMatrix(e.Row - 1, e.Col)
                                    If Not String.IsNullOrEmpty(strCompText) Then
                                        snglComp = CommonNumbers.CSingle(strCompText, False, False)
                                        If CommonNumbers.CSingle(strText, False, False) <= snglComp Then
                                            strErrMsg = "The ending time must be after the starting time."
                                        End If
                                    End If
                            End Select
                        End If
                    End If

            End Select

        End With

        ' Setting e.Cancel keeps the grid from accepting the typed value.
        If Not String.IsNullOrEmpty(strErrMsg) Then
            Call ShowMessage(strErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            e.Cancel = True
        End If
    End Sub

    Private Sub OPT_SortJcts_Type_Click(sender As Object, e As EventArgs) Handles OPT_SortJcts_Type.Click
        ' The sort mode must be set before FillCostApplyGrid runs, and the expand/collapse handler
        ' is then called directly so the rebuilt grid follows the combo's current choice.
        mvarJctSortType = jctsortEnum.jctsortByType
        FillCostApplyGrid()
        CMB_ExpandCollapse_SelectedIndexChanged(CMB_ExpandCollapse, New System.EventArgs())
    End Sub

    Private Sub OPT_SortJcts_Number_Click(sender As Object, e As EventArgs) Handles OPT_SortJcts_Number.Click
        ' Same sequence as the type option, with ordering by number.
        mvarJctSortType = jctsortEnum.jctsortByNumber
        FillCostApplyGrid()
        CMB_ExpandCollapse_SelectedIndexChanged(CMB_ExpandCollapse, New System.EventArgs())

    End Sub
End Class
