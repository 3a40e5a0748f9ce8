' Validates a grid of named constants and shows or hides a filling/draining vent frame. A row from
' index 4 down counts as a constant only when its column 0 holds non-empty text, and then its
' value must parse as a Double. Hovering over a bad cell shows a tooltip, and owner-drawing puts
' an error icon in it. CheckGRD_Constants runs the same test as one pass over column 1 and reports
' back through a flag.
Option Compare Text

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining


    Friend Enum PressureIllustrations
        InstantInstant
        TimeInstant
        TimeTime
        PressurePressure
        TimePressure
        InstantNever
        TimeNever
        InstantTime
        PressurePressureRemote
    End Enum

    Private Enum rvPresetProfilesEnum
        rvPresetProfilesGeneral
        rvPresetProfilesPassive
        rvPresetProfilesPilot
        rvPresetProfilesBurstDisk
        rvPresetProfilesSurgeAnticipator
    End Enum

    ''' <summary>
    ''' Despite its name, this handles MouseEnterCell. Rows below 4 and column 0 are never checked.
    ''' </summary>
    Private Sub GRD_Constants_EnterCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell

        Dim sData As String
        sData = sender.GetData(e.Row, e.Col)

        If e.Row >= 4 And e.Col > 0 Then
            With GRD_Constants
                If .GetData(e.Row, 0) IsNot Nothing AndAlso .GetData(e.Row, 0).ToString <> "" AndAlso Not Double.TryParse(sData, Nothing) Then
                    ShowTooltip("", "Only real numbers are allowed for constants.", Nothing)
                    Exit Sub
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' Despite its name, this handles OwnerDrawCell. A valid cell falls through to default drawing.
    ''' A bad cell is drawn normally first, and then the icon is painted on top of it.
    ''' </summary>
    Private Sub GRD_Constants_Validate(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell

        Dim sData As String
        sData = sender.GetData(E.Row, E.Col)

        'sets properties for the validation icon image area
        Dim imgsize As New System.Drawing.Size(16, 16)
        Dim imgLeft As Integer = E.Bounds.Right - imgsize.Width - 10
        ' The icon sits 10 px in from the right edge and is centred vertically. For example, Top
        ' 100 and Height 20 give imgTop 102.
        Dim imgTop As Integer = E.Bounds.Top + (E.Bounds.Height - imgsize.Height) / 2
        Dim imgRect As New Rectangle(imgLeft, imgTop, imgsize.Width, imgsize.Height)

        'draws error X for bad entry
        If E.Row >= 4 And E.Col > 0 Then
            With GRD_Constants
                If .GetData(E.Row, 0) IsNot Nothing AndAlso .GetData(E.Row, 0).ToString <> "" AndAlso Not Double.TryParse(sData, Nothing) Then
                    ' Draw anything in the cell (e.g., pictures, lines)
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, imgRect) 'error X for invalid entry
                    Exit Sub
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Only column 1 is checked. It stops at the first bad row, so at most one message appears.
    ''' ErrorsExist is only ever set to True, so the caller must clear it before calling.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)

        Dim sData As String

        For Row As Integer = 4 To GRD_Constants.Rows - 1

            sData = GRD_Constants.GetData(Row, 1)

            If GRD_Constants.GetData(Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(Row, 0).ToString <> "" AndAlso Not Double.TryParse(sData, Nothing) Then

                ShowMessage("Only real numbers are allowed for constants.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                ErrorsExist = True
                Exit For

            End If

        Next Row

    End Sub

    Private Sub CHK_FillingDrainingVentProperties_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_FillingDrainingVentProperties.CheckStateChanged
        SetFillingDrainingVentTabHeight()
    End Sub

    ''' <summary>
    ''' The frame is 96 px tall when the box is checked and collapses to 26 px otherwise.
    ''' </summary>
    Private Sub SetFillingDrainingVentTabHeight()
        If CHK_FillingDrainingVentProperties.Checked Then
            Me.FRM_FillingDrainingVentProperties.Height = 96
        Else
            Me.FRM_FillingDrainingVentProperties.Height = 26
        End If
    End Sub

#Region "Form Designer"
#End Region


End Class
