' Builds a quick graph of the flow coefficient table in GRD_CvVsTheta and keeps that table's
' header in step with the chosen length unit. The click handler reads column 1 as X and column 2
' as Y into one RawDataSet. For a swing check it also reads column 3 as a second Y series and
' replaces low values in that series by interpolation. It then picks the axis labels from the
' junction's loss type. The combo handler rewrites the column 1 header in translating nozzle plug
' mode.
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts


Partial Public Class CheckValveForceBalance_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents CMB_LengthToCGUnits As UnitComboBox

    Private Sub BTN_ShowCVThetaGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Cvs is indexed by grid column number, so only elements 2 and 3 are used.
        Dim Cvs(3) As Single
        Dim I, CvThetaRow, ThetaColumn, PointCount As Integer
        ' Only element 1 of RawData is filled and graphed.
        Dim RawData(1) As RawDataSet
        RawData(1) = New RawDataSet

        ' A value of 3 reads two Y columns for a swing check, and 2 reads one for a nozzle plug.
        Dim LastColumnToRead As Integer
        If OPT_SwingCheck.Checked Then
            With RawData(1)
                ' There is one Y group per Y column, and each group's units come from grid header
                ' row 0.
                .ResetNumYGroups(2)
                .XUnits = ComponentData.ParameterData.PreferredUnits(ParameterUnitsEnum.U_Angle)
                .YUnits(1) = GRD_CvVsTheta.TextMatrix(0, 2)
                .YUnits(2) = GRD_CvVsTheta.TextMatrix(0, 3)
            End With

            LastColumnToRead = 3
        ElseIf OPT_TranslatingNozzlePlug.Checked Then
            With RawData(1)
                .ResetNumYGroups(1)
                .XUnits = "Travel Length " & AddParen(CMB_LengthToCGUnits.SelectedItem.Name, False)
                .YUnits(1) = GRD_CvVsTheta.TextMatrix(0, 2)
            End With

            LastColumnToRead = 2
        End If

        For CvThetaRow = 1 To GRD_CvVsTheta.Rows - 1
            ' Rows whose X cell is not numeric are skipped and do not add to PointCount.
            If IsNumeric(GRD_CvVsTheta.TextMatrix(CvThetaRow, 1)) Then
                For ThetaColumn = 2 To LastColumnToRead
                    If IsNumeric(GRD_CvVsTheta.TextMatrix(CvThetaRow, ThetaColumn)) Then
                        Cvs(ThetaColumn) = CSingle(GRD_CvVsTheta.TextMatrix(CvThetaRow, ThetaColumn), False, False)
                    Else
                        ' A non-numeric Y cell becomes the special output flag value instead of
                        ' dropping the row, so every kept row still yields a point.
                        Cvs(ThetaColumn) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                    End If
                Next ThetaColumn
                ' Later loops run from 1 To PointCount, so they index points in the data set, not
                ' grid rows.
                PointCount += 1

                ' In EXE_Mode, errors from the AddXYData calls below are ignored and the loop
                ' moves on.
                If EXE_Mode Then On Error Resume Next
                I = RawData(1).AddXYData(CSingle(GRD_CvVsTheta.TextMatrix(CvThetaRow, 1), False, False), Cvs(2), 1, -2, False)
                ' The index returned by the group 1 call is passed in here, so the column 3 value
                ' is stored with the same X as column 2.
                If LastColumnToRead = 3 Then I = RawData(1).AddXYData(CSingle(GRD_CvVsTheta.TextMatrix(CvThetaRow, 1), False, False), Cvs(3), 2, I, False)
            End If
        Next CvThetaRow

        If OPT_SwingCheck.Checked Then
            For CvThetaRow = 1 To PointCount
                ' Group 2 values below the flag threshold are replaced by a value interpolated
                ' from group 2 at that point's X.
                If RawData(1).YValue(CvThetaRow, 2) < GetSpecialOutputFlags(0, True) Then
                    RawData(1).SetYValue(CvThetaRow, RawData(1).GetInterpolatedValue(RawData(1).XValue(CvThetaRow), 2, True, False, 0), 2)
                End If
            Next CvThetaRow

            Select Case FormJctObj.JCheckValve.LossType
                Case LossTypeFlags.Upstream_CV
                    ' The two-series layout is used only when group 2 holds data. Line breaks in
                    ' the header units are turned into spaces for the series labels.
                    If RawData(1).YDataExists(2) Then
                        DisplayQuickGraphData(Me, RawData(1), "Θ", "Cv", "Junction J" & FormJctObj.Number.ToString & " Cv vs. Angle Data", 2, RawData(1).YUnits(2), RawData(1).YUnits(1).Replace(Environment.NewLine, " "), RawData(1).YUnits(2).Replace(Environment.NewLine, " "), 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                    Else
                        DisplayQuickGraphData(Me, RawData(1), "Θ", "Cv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                    End If

                Case LossTypeFlags.Upstream_KV
                    If RawData(1).YDataExists(2) Then
                        DisplayQuickGraphData(Me, RawData(1), "Θ", "Kv", "Junction J" & FormJctObj.Number.ToString & " Kv vs. Angle Data", 2, RawData(1).YUnits(2), RawData(1).YUnits(1).Replace(Environment.NewLine, " "), RawData(1).YUnits(2).Replace(Environment.NewLine, " "), 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                    Else
                        DisplayQuickGraphData(Me, RawData(1), "Θ", "Kv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                    End If
            End Select
        ElseIf OPT_TranslatingNozzlePlug.Checked Then
            ' A nozzle plug has a single series, so the X axis only shows the current length unit.
            Select Case FormJctObj.JCheckValve.LossType
                Case LossTypeFlags.Upstream_CV
                    DisplayQuickGraphData(Me, RawData(1), "Travel Length " & AddParen(CMB_LengthToCGUnits.SelectedItem.Name, False), "Cv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                Case LossTypeFlags.Upstream_KV
                    DisplayQuickGraphData(Me, RawData(1), "Travel Length " & AddParen(CMB_LengthToCGUnits.SelectedItem.Name, False), "Kv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
            End Select
        End If

    End Sub

    Private Sub CMB_LengthToCGUnits_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        ' This changes only the header cell, putting the unit on a second line to match the X
        ' label built in the click handler.
        If OPT_TranslatingNozzlePlug.Checked Then GRD_CvVsTheta.TextMatrix(0, 1) = "Travel Length (L)" & vbCrLf & _
                                     AddParen(CMB_LengthToCGUnits.SelectedItem.Name, False)
    End Sub
End Class
