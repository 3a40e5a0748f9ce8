' Builds the choices and default values for the location column (3) and the max/min column (4) of
' the design-requirements grid, and handles mouse and selection events on that grid. Each combo
' routine reads the parameter name in column 2 and the active object type (pipes, pumps, control
' valves or junctions). It then either fills CMB_DesignReqEditor with the allowed entries or
' writes a default into the grid. MouseDown records the hit cell, the right-button flag and the
' prior parameter in shared fields, and Click consumes them to update row selection, enable
' buttons and start editing. PreviouslySelectedRow carries selection state from one click to the
' next.
Option Explicit On

Imports System.ComponentModel
Imports EGIS.ShapeFileLib.ShapefileHelpers
Imports C1.Win.C1FlexGrid.Classic
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports C1.Util.Licensing
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports C1.C1Report
Imports ArrowActiveReportUtils
Imports System.Text.Json
Imports System.Text.RegularExpressions
Imports C1.Win.C1FlexGrid.Classic.RowCol
Imports C1.Win.C1Input
Imports DevExpress.XtraCharts.Designer.Native
Imports DevExpress.Utils.DirectXPaint
Imports Northwoods.Go
Imports System.Runtime.InteropServices

Partial Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

#Region " Variables "

#End Region

#Region " Design Requirements (Constraints)"
    ''' <summary>
    ''' Works in one of two modes. With OnlySetDefaultText it writes a single default location into
    ''' column 3 of FilledRow. Otherwise it clears the editor combo and lists every location allowed
    ''' for the parameter in column 2 of irow. For example, a pipe row whose parameter is
    ''' "Temperature Static" gets the list Inlet, Outlet, and its default is Inlet.
    ''' </summary>
    Private Function SetLocationComboList(ByVal irow As Integer, Optional ByVal OnlySetDefaultText As Boolean = False) As Boolean

        Dim res As Boolean

        ' The grid's current column is switched to the location column for the whole routine and
        ' restored before returning, so the caller's column position is unchanged afterward.
        Dim SaveColumn As Integer
        SaveColumn = GRD_DesignRequirements.Col
        GRD_DesignRequirements.Col = 3 'Use "Parameter Column"

        ' Any object type other than the four listed matches no case, so the combo and grid are
        ' left untouched and only the column is restored.
        Select Case ActiveDesignReqObjType
            Case constraintTypeEnum.constraintPipes

                ' The parameter is read from irow but the default is written to FilledRow, so
                ' callers must point both at the same row for the default to match the parameter.
                If OnlySetDefaultText Then
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        ' These pipe parameters have no location, so NA is the only valid default;
                        ' every other pipe parameter defaults to Inlet.
                        Case "Head Gradient",
                             "Mass Flow Rate",
                             "Pressure Gradient",
                             "Pressure Drop Stagnation",
                             "Pressure Drop Static",
                             "Margin Above Vapor Pressure",
                             "MOP / MAOP Ratio",
                             "OD/Wall Thickness Ratio"

                            GRD_DesignRequirements.TextMatrix(FilledRow, 3) = GetParamLocationText(ParamLocationEnum.NA)
                        Case Else
                            GRD_DesignRequirements.TextMatrix(FilledRow, 3) = GetParamLocationText(ParamLocationEnum.Inlet)
                    End Select
                Else
                    ' Items are cleared first so entries built for an earlier row or column never
                    ' carry over into this list.
                    CMB_DesignReqEditor.Items.Clear()
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        Case "Head Gradient",
                             "Mass Flow Rate",
                             "Pressure Gradient",
                             "Pressure Drop Stagnation",
                             "Pressure Drop Static",
                             "Margin Above Vapor Pressure",
                             "MOP / MAOP Ratio",
                             "OD/Wall Thickness Ratio"

                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.NA))
                        Case "Temperature Stagnation",
                             "Temperature Static",
                             "Enthalpy Stagnation",
                             "Enthalpy Static"

                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Inlet))
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Outlet))
                        ' Velocity and volumetric flow get the same three choices as the Case Else
                        ' branch; the separate case only groups them by name.
                        Case "Velocity",
                             "Volumetric Flow Rate"

                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Inlet))
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Outlet))
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Overall))

                        Case Else
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Inlet))
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Outlet))
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Overall))
                    End Select
                End If

            Case constraintTypeEnum.constraintPumps,
                 constraintTypeEnum.constraintCVs,
                 constraintTypeEnum.constraintJcts

                ' For pumps, only "Pressure Static" has a location; it defaults to Inlet, and its
                ' column 4 is also set to Min at the same time. Control valves and junctions
                ' always default to NA here.
                If OnlySetDefaultText Then
                    If ActiveDesignReqObjType = constraintTypeEnum.constraintPumps Then
                        If GRD_DesignRequirements.TextMatrix(irow, 2) = "Pressure Static" Then
                            GRD_DesignRequirements.TextMatrix(FilledRow, 3) = GetParamLocationText(ParamLocationEnum.Inlet)
                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetMaxMinText(ConstraintMinMaxEnum.ConstraintMin)
                        Else
                            GRD_DesignRequirements.TextMatrix(FilledRow, 3) = GetParamLocationText(ParamLocationEnum.NA)
                        End If
                    Else
                        GRD_DesignRequirements.TextMatrix(FilledRow, 3) = GetParamLocationText(ParamLocationEnum.NA)
                    End If
                Else
                    CMB_DesignReqEditor.Items.Clear()
                    If ActiveDesignReqObjType = constraintTypeEnum.constraintPumps Then
                        ' A pump's static pressure may be at the inlet or the outlet, so both are
                        ' offered; every other pump, control valve and junction parameter offers
                        ' only NA.
                        If GRD_DesignRequirements.TextMatrix(irow, 2) = "Pressure Static" Then
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Inlet))
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.Outlet))
                        Else
                            CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.NA))
                        End If
                    Else
                        CMB_DesignReqEditor.Items.Add(GetParamLocationText(ParamLocationEnum.NA))
                    End If
                End If
        End Select

        GRD_DesignRequirements.Col = SaveColumn

        Return res
    End Function

    ''' <summary>
    ''' Mirrors SetLocationComboList for column 4. In default mode it writes Max or Min into
    ''' FilledRow; otherwise it lists the allowed bounds in the editor combo. Parameters not singled
    ''' out get Max as the default and the list Max, Min, in that order.
    ''' </summary>
    Private Function SetMaxMinComboList(ByVal irow As Integer, Optional ByVal OnlySetDefaultText As Boolean = False) As Boolean

        Dim res As Boolean

        Dim SaveColumn As Integer
        SaveColumn = GRD_DesignRequirements.Col
        GRD_DesignRequirements.Col = 4 'Use "Max/Min Column"

        Select Case ActiveDesignReqObjType

            Case constraintTypeEnum.constraintPipes

                If OnlySetDefaultText Then
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        ' A vapor-pressure margin must stay above a threshold, so for pipes the
                        ' default is Min; all other pipe parameters default to Max.
                        Case "Margin Above Vapor Pressure"

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin)
                        Case Else

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax)
                    End Select
                Else
                    CMB_DesignReqEditor.Items.Clear()
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        ' Ratio parameters offer only Max, the vapor-pressure margin offers only
                        ' Min, and everything else offers both.
                        Case "MOP / MAOP Ratio", "OD/Wall Thickness Ratio"

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                        Case "Margin Above Vapor Pressure"

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                        Case Else

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                    End Select
                End If

            Case constraintTypeEnum.constraintPumps

                If OnlySetDefaultText Then
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        ' NPSH/NPSP margins are lower bounds, so pumps default to and only offer
                        ' Min for them.
                        Case "NPSH Margin", "NPSP Margin", "% NPSH Margin"

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin)
                        Case "Pressure Static"

                            ' For "Pressure Static" the bound follows the location text already in
                            ' column 3: "Inlet" gives Min, "Outlet" gives Max, and anything else,
                            ' including an empty cell, gives Min. For this reason the location
                            ' must be set before this routine runs.
                            Select Case GRD_DesignRequirements.TextMatrix(FilledRow, 3)
                                Case "Inlet"

                                    GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin)
                                Case "Outlet"

                                    GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax)
                                Case Else

                                    GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin)

                            End Select
                        Case Else

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax)
                    End Select
                Else
                    CMB_DesignReqEditor.Items.Clear()
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        Case "NPSH Margin", "NPSP Margin", "% NPSH Margin"

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                        Case "Pressure Static"

                            ' The list here is driven by the same column 3 text, so changing the
                            ' location changes which single bound is offered.
                            Select Case GRD_DesignRequirements.TextMatrix(FilledRow, 3)
                                Case "Inlet"

                                    CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                                Case "Outlet"

                                    CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                                Case Else

                                    CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))

                            End Select
                        Case Else

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                    End Select
                End If

            Case constraintTypeEnum.constraintCVs

                ' Control valves follow the pipe rule: Min only for the vapor-pressure margin,
                ' otherwise Max by default with both bounds offered.
                If OnlySetDefaultText Then
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        Case "Margin Above Vapor Pressure"

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin)
                        Case Else

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax)
                    End Select
                Else
                    CMB_DesignReqEditor.Items.Clear()
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        Case "Margin Above Vapor Pressure"

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                        Case Else

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                    End Select
                End If

            Case constraintTypeEnum.constraintJcts

                If OnlySetDefaultText Then
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        Case "Margin Above Vapor Pressure (Multiple)"

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin)
                        ' The shutoff valve parameters default to Max, the same result as Case
                        ' Else; in list mode, however, they are limited to Max alone.
                        Case "Shutoff Delta Pressure (Valve)", "Shutoff Delta Head (Valve)"

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax)
                        Case Else

                            GRD_DesignRequirements.TextMatrix(FilledRow, 4) = GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax)
                    End Select
                Else
                    CMB_DesignReqEditor.Items.Clear()
                    Select Case GRD_DesignRequirements.TextMatrix(irow, 2)
                        Case "Margin Above Vapor Pressure (Multiple)"

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                        Case "Shutoff Delta Pressure (Valve)", "Shutoff Delta Head (Valve)"

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                        Case Else

                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMax))
                            CMB_DesignReqEditor.Items.Add(GetConstraintMaxMinText(ConstraintMinMaxEnum.ConstraintMin))
                    End Select
                End If

        End Select

        GRD_DesignRequirements.Col = SaveColumn

        Return res
    End Function

    ''' <summary>
    ''' Runs after MouseDown has set DR_MouseRow, DR_MouseCol and RightMouseClick. Clicks on columns
    ''' 0–1 toggle or move the row selection, while clicks on data columns select the row and open
    ''' an editor. The Delete, Rename and Duplicate buttons are enabled only while at least one row
    ''' is selected.
    ''' </summary>
    Private Sub GRD_DesignRequirements_Click(sender As System.Object, e As System.EventArgs) Handles GRD_DesignRequirements.Click

        ' The flag is cleared here so that only the click paired with a right-button press is
        ' ignored; the next left click proceeds normally.
        If RightMouseClick Then

            RightMouseClick = False
            Exit Sub

        End If

        'If match is found for any combination of panel visibility, grid type, and selected user-defined row
        'show lock graphic near cursor position
        If OptimizationData.PanelLockStatus(3) Then

            ShowLockNearMouse(gridTypeEnum.gridRequirements)
            Exit Sub

        End If

        ' Row 0 is the header row, so clicks on it, or on a position that resolves to no row, do
        ' nothing.
        If DR_MouseRow < 1 Then Exit Sub

        If DR_MouseCol > GRD_DesignRequirements.Cols - 1 Or DR_MouseRow > GRD_DesignRequirements.Rows - 1 Then

            'Don't try to select an invalid cell
            Exit Sub

        End If

        With GRD_DesignRequirements

            'If on Name column or label column
            If Not (DR_MouseCol > 1) Then
                ' A stored row beyond the current row count, for example after rows were deleted,
                ' is reset to 0 so it is neither deselected nor recoloured.
                If PreviouslySelectedRow > .Rows - 1 Then PreviouslySelectedRow = 0

                If PreviouslySelectedRow > 0 Then

                    ' Clicking the same row again in columns 0–1 toggles it. Clicking row 3 twice
                    ' selects it on the first click and deselects it on the second. Clicking a
                    ' different row deselects the old one first.
                    If PreviouslySelectedRow = DR_MouseRow Then

                        If .IsSelected(DR_MouseRow) Then

                            .IsSelected(PreviouslySelectedRow) = False

                        Else

                            .IsSelected(PreviouslySelectedRow) = True

                        End If

                    Else

                        .IsSelected(PreviouslySelectedRow) = False

                    End If

                    ' Row colours are recomputed after every selection change so they reflect the
                    ' new IsSelected state.
                    Call SetDRGridRowColors(PreviouslySelectedRow)

                End If

                ' Selects the clicked row only when it differs from the previous one; the same-row
                ' case was already settled by the toggle above.
                If Not PreviouslySelectedRow = DR_MouseRow Then

                    .IsSelected(DR_MouseRow) = True

                    SetDRGridRowColors(DR_MouseRow)

                End If

                PreviouslySelectedRow = DR_MouseRow

            Else

                ' Data-column clicks always leave the clicked row selected; they never toggle it
                ' off.
                If PreviouslySelectedRow > 0 Then

                    .IsSelected(PreviouslySelectedRow) = False

                    SetDRGridRowColors(PreviouslySelectedRow)

                End If

                .IsSelected(DR_MouseRow) = True

                SetDRGridRowColors(DR_MouseRow)

                PreviouslySelectedRow = DR_MouseRow

            End If

            ' Scans the rows for any selection rather than trusting the click, because the toggle
            ' above may have left no row selected.
            If RowsAreSelected() Then

                BTN_DeleteDR.Enabled = True
                BTN_RenameDR.Enabled = True
                BTN_DuplicateDR.Enabled = True

            Else

                BTN_DeleteDR.Enabled = False
                BTN_RenameDR.Enabled = False
                BTN_DuplicateDR.Enabled = False

            End If

        End With

        If DR_MouseCol < 1 Then Exit Sub

        ' Column 5 is edited directly, while columns 2–4 open the combo editor and drop its list
        ' at once so a single click shows the choices.
        If DR_MouseCol > 1 Then

            Select Case DR_MouseCol
                Case 5 'Constraint column
                    GRD_DesignRequirements.StartEditing()
                Case Else
                    GRD_DesignRequirements.StartEditing()
                    CMB_DesignReqEditor.DroppedDown = True
            End Select

        End If

        'if single cell selected is not visible to user
        'then adjust scroll bar to show it
        GRD_DesignRequirements.RowSel = DR_MouseRow

    End Sub

    ''' <summary>
    ''' Returns the first selected data row, scanning from row 1 down. When nothing is selected it
    ''' still returns 1, so callers cannot tell "row 1 selected" from "no selection" by this value
    ''' alone.
    ''' </summary>
    Private Function FindSelectedRow() As Integer

        Dim SelRow As Integer = 1

        With GRD_DesignRequirements

            For i As Integer = 1 To .Rows - 1

                If GRD_DesignRequirements.IsSelected(i) Then

                    SelRow = i
                    Exit For

                End If

            Next

        End With

        Return SelRow

    End Function

    ''' <summary>
    ''' Only data rows (1 and up) are checked; header row 0 is never counted as a selection.
    ''' </summary>
    Private Function RowsAreSelected() As Boolean

        Dim res As Boolean = False

        With GRD_DesignRequirements

            For i As Integer = 1 To .Rows - 1

                If GRD_DesignRequirements.IsSelected(i) Then

                    res = True
                    Exit For

                End If

            Next

        End With

        Return res

    End Function

    Private Sub GRD_DesignRequirements_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GRD_DesignRequirements.DoubleClick

    End Sub

    ''' <summary>
    ''' Clears any error text for header row 0. The column 5 check then runs for every row,
    ''' including row 0, and flags an empty column 5 cell with an error.
    ''' </summary>
    Private Sub GRD_DesignRequirements_GetCellErrorInfo(sender As Object, e As GetErrorInfoEventArgs) Handles GRD_DesignRequirements.GetCellErrorInfo

        'Prevent unwanted error info from popping up at top row
        If e.Row = 0 Then e.ErrorText = ""

        If e.Col = 5 Then 'Make sure cell content is not empty to avoid confusing user

            If Not String.IsNullOrEmpty(GRD_DesignRequirements.TextMatrix(e.Row, e.Col)) Then
                e.ErrorText = ""
            Else
                e.ErrorText = "Design Requirement Undefined"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the optimization controls whenever the grid loses focus, so their state reflects
    ''' any edits just made.
    ''' </summary>
    Private Sub GRD_DesignRequirements_LostFocus(sender As System.Object, e As System.EventArgs) Handles GRD_DesignRequirements.LostFocus

        SetOptControlStatus()

    End Sub

    ''' <summary>
    ''' Records which cell was hit so the following Click event can act on it, since Click carries
    ''' no coordinates.
    ''' </summary>
    Private Sub GRD_DesignRequirements_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_DesignRequirements.MouseDown

        ' When locked, it stores a position offset 7 pixels right of and 7 pixels above the
        ' pointer, shows the lock graphic and skips the hit-test.
        If OptimizationData.PanelLockStatus(3) Then

            mouseX_Req = e.X + 7
            mouseY_Req = e.Y - 7

            ShowLockNearMouse(gridTypeEnum.gridRequirements)

            Exit Sub

        End If

        DR_MouseCol = GridColForX(GRD_DesignRequirements, e.X)
        DR_MouseRow = GridRowForY(GRD_DesignRequirements, e.Y)

        ' The right-button flag is consumed by the Click handler, which then returns without
        ' changing the selection.
        If e.Button = MouseButtons.Right Then RightMouseClick = True

        ' Get the parameter field on the current row so that
        ' later we know what to do with the remaining row data
        ' if the user does change the parameter selection.
        If DR_MouseCol = 2 Then
            PreviousParameterSelection = GRD_DesignRequirements.TextMatrix(DR_MouseRow, 2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Focus is taken only when no cell editor is active, so moving the pointer back over the grid
    ''' does not interrupt an edit in progress.
    ''' </summary>
    Private Sub GRD_DesignRequirements_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_DesignRequirements.MouseEnter

        If GRD_DesignRequirements.Editor Is Nothing Then

            GRD_DesignRequirements.Focus()

        End If

    End Sub

    Private Sub GRD_DesignRequirements_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_DesignRequirements.MouseLeave

    End Sub
#End Region

End Class
