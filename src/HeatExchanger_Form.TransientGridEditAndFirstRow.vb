' Handles editing of the heat exchanger's transient data grids and the event-operator combos on
' the specified-window curve data pages. The BeforeEdit handlers lock column 0 of both grids. On
' the first grid they also lock row 1 when the transient starts by time, because
' LoadTransientFirstRow fills that row with time-zero values. Those values come from the
' steady-state thermal inputs, or are the relative baseline 100. Once another operator is
' selected, each operator combo drops its index-2 operator and then calls
' EventOperatorUndefinedCheck, which flags an event value whose operator is unset.
Option Compare Text

Imports System.Math
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports UnitConversion_Mod

Partial Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

    ''' <summary>
    ''' Tooltip passed to ShowControlUndefinedIcon so the undefined icons beside the event values
    ''' carry their message.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip

#Region "View - Control procedures"

#Region "Specified Window"

#Region "Curve Data"

    ''' <summary> validates data entered in one of the cells of the transient grid </summary>
    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim LS_Message As String

        With GRD_TransientData_FirstTransient
            ' An empty edit is accepted without a message, so a cell can be cleared.
            If String.IsNullOrEmpty(.EditText) Then
                'Do not perform validation on an empty cell

            ElseIf Not IsNumeric(.EditText) Then
                LS_Message = "Only real numbers are allowed."
                LS_Message += " Please enter a new value."
                ShowMessage(LS_Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

                ' Cancelling rejects the non-numeric text instead of committing it to the cell.
                e.Cancel = True
                Return
            End If

            e.Cancel = False
        End With

    End Sub

    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(sender As Object, e As RowColEventArgs) _
        Handles GRD_TransientData_FirstTransient.BeforeEdit

        ' Column 0 is never editable. When the transient starts by time, row 1 is the time-zero
        ' row written and shaded by LoadTransientFirstRow, so editing starts at row 2; otherwise
        ' only header row 0 is locked.
        If e.Col < 1 OrElse e.Row < If(OPT_StartTransient_Time.Checked, 2, 1) Then
            e.Cancel = True
            Return
        End If
    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(sender As Object, e As RowColEventArgs) _
        Handles GRD_TransientData_SecondTransient.BeforeEdit

        ' No starting row is reserved on this grid, so every row from 1 on is editable outside
        ' column 0.
        If e.Col < 1 Then
            e.Cancel = True
            Return
        End If
    End Sub

    Private Sub CMB_ThermalUnits_HeatFlowIn_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles CMB_ThermalUnits_HeatFlowIn.SelectedIndexChanged

        'Load header information
        LoadTransientGridHeaders()

    End Sub

    Private Sub EventOperatorUndefinedCheck()
        ' Acts only when no transient is applied; each event whose operator combo has no selection
        ' (-1) then gets the undefined icon beside its value box, and the icon is hidden once an
        ' operator is chosen.
        If Not OPT_ApplyTransient_None.Checked Then Exit Sub
        If CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then
            ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
        Else
            HideControlUndefinedIcon(TXT_EventValue_FirstEvent)
        End If
        If CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then
            ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
        Else
            HideControlUndefinedIcon(TXT_EventValue_SecondEvent)
        End If
    End Sub

    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        ' Skips list changes while the form is loading, so loading does not remove items from the
        ' list.
        If LoadFlag = True Then Exit Sub
        If Not (CMB_EventOperator_FirstEvent.SelectedIndex = 2) Then
            ' The entry at position 2 is removed only while it is still that operator (name from
            ' GetOperatorText(2), value 2), so a later item that moves into position 2 is kept.
            If (CMB_EventOperator_FirstEvent.RENVEVIAList(2).Name = GetOperatorText(2)) _
            And (CMB_EventOperator_FirstEvent.RENVEVIAList(2).Value = 2) Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList(2))
                ' Removal shifts later items up by one, so the selection is re-pointed to keep the
                ' same operator: selIndex 4 becomes 3, while 0, 1 and -1 stay as they are.
                If selIndex > 2 Then
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
        If LoadFlag = True Then Exit Sub
        ' Same removal rule as the first event operator combo.
        If Not (CMB_EventOperator_SecondEvent.SelectedIndex = 2) Then
            If (CMB_EventOperator_SecondEvent.RENVEVIAList(2).Name = GetOperatorText(2)) _
            And (CMB_EventOperator_SecondEvent.RENVEVIAList(2).Value = 2) Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList(2))
                If selIndex > 2 Then
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub LoadTransientFirstRow(ByVal GRD As C1FlexGridClassic)

        With GRD
            ' Nothing is written unless the heat exchanger type list has items and the transient
            ' starts by time, matching the row-1 lock in the first grid's BeforeEdit.
            If CMB_HeatExchangerType.Items.Count = 0 OrElse Not OPT_StartTransient_Time.Checked Then Exit Sub

            Dim HexEnum As HexEnum = CMB_HeatExchangerType.SelectedItem.Value

            ' Only the header row is fixed; row 1 stays a normal row that is shaded here and
            ' locked by BeforeEdit.
            .FixedRows = 1

            ' Shades row 1 across all data columns like a control surface to mark it as read-only.
            .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = System.Drawing.SystemColors.Control
            ' Time column of the starting row is time zero.
            .TextMatrix(1, 1) = "0"
            If OPT_AbsoluteTransient_Absolute.Checked Then

                ' Absolute values are copied from the steady-state thermal text boxes; a
                ' non-numeric box gives "Undefined", and types not listed leave columns 2 and 3 as
                ' they were.
                Select Case HexEnum
                    Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag, HexEnum.HexTemperatureStagRise, HexEnum.HexEnthalpyStagRise

                        If IsNumeric(TXT_Thermal_ControlledOutletTemperature.Text) Then
                            .TextMatrix(1, 2) = TXT_Thermal_ControlledOutletTemperature.Text
                        Else
                            .TextMatrix(1, 2) = "Undefined"
                        End If

                    Case HexEnum.HexParallelFlow, HexEnum.HexCounterFlow, HexEnum.HexCrossFlowBothUnmixed, HexEnum.HexCrossFlowSystemMixed, HexEnum.HexCrossFlowSecondaryMixed, HexEnum.HexShellOnePassTubeTwoPass
                        If IsNumeric(TXT_Thermal_FlowRate.Text) Then
                            .TextMatrix(1, 2) = TXT_Thermal_FlowRate.Text
                        Else
                            .TextMatrix(1, 2) = "Undefined"
                        End If

                        If IsNumeric(TXT_Thermal_InletTemperature.Text) Then
                            .TextMatrix(1, 3) = TXT_Thermal_InletTemperature.Text
                        Else
                            .TextMatrix(1, 3) = "Undefined"
                        End If

                    Case HexEnum.HexHeatInConstant

                        ' With no heat transfer the starting heat flow is 0 whatever the text box
                        ' holds.
                        If OPT_SpecialCondition_NoHeatTransfer.Checked Then
                            .TextMatrix(1, 2) = "0"
                        Else
                            If IsNumeric(TXT_Thermal_HeatFlowIn.Text) Then
                                .TextMatrix(1, 2) = TXT_Thermal_HeatFlowIn.Text
                            Else
                                .TextMatrix(1, 2) = "Undefined"
                            End If
                        End If
                End Select

            Else
                ' In relative mode the starting row is the baseline 100 in column 2, and also in
                ' column 3 for the flow-type exchangers that have a second data column.
                .TextMatrix(1, 2) = "100"
                Select Case HexEnum
                    Case HexEnum.HexParallelFlow, HexEnum.HexCounterFlow, HexEnum.HexCrossFlowBothUnmixed, HexEnum.HexCrossFlowSystemMixed, HexEnum.HexCrossFlowSecondaryMixed, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass
                        .TextMatrix(1, 3) = "100"
                    Case Else

                End Select

            End If
        End With

    End Sub

#End Region

#End Region

#End Region 'Form_Loads, form controls, menu controls, subs, functions

End Class
