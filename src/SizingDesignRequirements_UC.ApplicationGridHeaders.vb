' Fills the header row of the design-requirement application grid with one caption per constraint
' set for the active category (pipes, pumps, control valves or junctions), then styles and sizes
' the grid. For each column it reads the set's name and its first constraint from the matching
' collection in Optimization_Mod, and builds a two-line caption from a comparison symbol, value
' and display unit. Each header cell is tagged with its column index as integer data. Afterwards
' row 0 is bolded and centred, SetDRApplicationGridColors runs, columns are auto-sized and column
' 0 is widened from its longest text. The grid's columns must already line up with the constraint
' sets, because the column index picks the set directly.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class SizingDesignRequirements_UC
    Inherits UserControl

    ''' <summary>
    ''' Each category branch follows the same steps. It gives row 0 a height of 40 so the two-line
    ''' caption (name, vbCrLf, bracketed condition) fits. It puts a category label in column 0 and
    ''' loops the remaining columns over the sets. For example, a set with value 3, MinMax 1 and
    ''' real units gets "Name", a line break, then "( &lt;  3 " followed by the display unit and "
    ''' )". The double space comes from the trailing space in "&lt; " plus the separate " ".
    ''' </summary>
    Private Sub UpdateDRApplicationGridHeaders()
        Dim i As Integer
        Dim GridHeader As String
        Dim ConstraintValue As String
        Dim ConstraintUnits As String
        Dim ConstraintPriority As Integer
        Dim ConstraintComparison As String
        Dim GridWidth As Integer
        Dim UnitType As String
        ' Only the four listed categories write captions; any other ActiveDesignReqObjType skips
        ' straight to the shared styling and sizing below.
        Select Case ActiveDesignReqObjType
            Case constraintTypeEnum.constraintPipes
                With GRD_DesignReqApplication
                    .RowHeight(0) = 40
                    .Cell(CellPropertySettings.flexcpText, 0, 0) = "Common Size Groups"
                    CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, 0, 0, 0)
                    For i = 1 To .Cols - 1
                        GridHeader = Optimization_Mod.PipeConstraints.ConstraintSet(i).SetName
                        ConstraintPriority = Optimization_Mod.PipeConstraints.ConstraintSet(i).ConstraintIndex(1)
                        ' Single.MinValue marks a set whose first constraint has no value; such
                        ' sets fall to the Else branch and show "( Undefined )" instead of a
                        ' condition.
                        If Optimization_Mod.PipeConstraints.ConstraintSet(i).ConstraintValue(1) <> Single.MinValue Then
                            ConstraintValue = CommonStrings.ToSTR(Optimization_Mod.PipeConstraints.ConstraintSet(i).ConstraintValue(1))
                            ' Units stored as "None" are swapped for NAConstant. The unit text is
                            ' later dropped only when ConstraintUnits equals the literal "N/A", so
                            ' this branch suppresses the unit only if NAConstant holds that text.
                            If (Optimization_Mod.PipeConstraints.ConstraintSet(i).ConstraintUnits(1) = "None") Then
                                ConstraintUnits = NAConstant
                            Else
                                ConstraintUnits = Optimization_Mod.PipeConstraints.ConstraintSet(i).ConstraintUnits(1)
                            End If
                            ' ConstraintMinMax is indexed by the constraint's priority index, not
                            ' by the set number i. A value of -1 yields "> ", 1 yields "< ", and
                            ' anything else leaves the symbol out, giving "(  3 ...".
                            Select Case Optimization_Mod.PipeConstraints.ConstraintMinMax(ConstraintPriority)
                                Case -1
                                    ConstraintComparison = "> "
                                Case 1
                                    ConstraintComparison = "< "
                                Case Else
                                    ConstraintComparison = ""
                            End Select
                            ' The display unit comes from GetCustomDisplayUnit, given the
                            ' constraint's unit type and the stored units. The Nothing test falls
                            ' back to the raw units string.
                            UnitType = If(Optimization_Mod.PipeConstraints.ConstraintSet(i) Is Nothing, ConstraintUnits, _
                                          Units_Mod.GetCustomDisplayUnit(Optimization_Mod.PipeConstraints.ConstraintSet(i).ConstraintUnitType(1), ConstraintUnits))
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & "( " & ConstraintComparison & " " & ConstraintValue & _
                                                        If(ConstraintUnits = "N/A", "", " " & UnitType) & " )"
                        Else
                            ' ConstraintUnits is set to "Undefined" here, so the "N/A" test on the
                            ' next line is never true and the caption is always the name, a line
                            ' break and "( Undefined )".
                            ConstraintUnits = "Undefined"
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & If(ConstraintUnits = "N/A", "", "( " & ConstraintUnits & " )")
                        End If
                        ' Tags the header cell of column i with the integer i, matching the tag 0
                        ' given to column 0 above.
                        CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, i, 0, i)
                    Next i
                End With

            ' Same steps as the pipe branch, but reading PumpConstraints; column i shows pump set
            ' i.
            Case constraintTypeEnum.constraintPumps
                With GRD_DesignReqApplication
                    .RowHeight(0) = 40
                    .Cell(CellPropertySettings.flexcpText, 0, 0) = "Comp./Fans"
                    CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, 0, 0, 0)
                    For i = 1 To .Cols - 1
                        GridHeader = Optimization_Mod.PumpConstraints.ConstraintSet(i).SetName
                        ConstraintPriority = Optimization_Mod.PumpConstraints.ConstraintSet(i).ConstraintIndex(1)
                        If Optimization_Mod.PumpConstraints.ConstraintSet(i).ConstraintValue(1) <> Single.MinValue Then
                            ConstraintValue = CommonStrings.ToSTR(Optimization_Mod.PumpConstraints.ConstraintSet(i).ConstraintValue(1))
                            If (Optimization_Mod.PumpConstraints.ConstraintSet(i).ConstraintUnits(1) = "None") Then
                                ConstraintUnits = NAConstant
                            Else
                                ConstraintUnits = Optimization_Mod.PumpConstraints.ConstraintSet(i).ConstraintUnits(1)
                            End If
                            Select Case Optimization_Mod.PumpConstraints.ConstraintMinMax(ConstraintPriority)
                                Case -1
                                    ConstraintComparison = "> "
                                Case 1
                                    ConstraintComparison = "< "
                                Case Else
                                    ConstraintComparison = ""
                            End Select
                            UnitType = If(Optimization_Mod.PumpConstraints.ConstraintSet(i) Is Nothing, ConstraintUnits, _
                                          Units_Mod.GetCustomDisplayUnit(Optimization_Mod.PumpConstraints.ConstraintSet(i).ConstraintUnitType(1), ConstraintUnits))
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & "( " & ConstraintComparison & " " & ConstraintValue & _
                            If(ConstraintUnits = "N/A", "", " " & UnitType) & " )"
                        Else
                            ConstraintUnits = "Undefined"
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & If(ConstraintUnits = "N/A", "", "( " & ConstraintUnits & " )")
                        End If
                        CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, i, 0, i)
                    Next i

                End With

            ' Same steps again over CVConstraints, with column i mapped to control-valve set i.
            Case constraintTypeEnum.constraintCVs
                With GRD_DesignReqApplication
                    .RowHeight(0) = 40
                    .Cell(CellPropertySettings.flexcpText, 0, 0) = "Control Valves"
                    CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, 0, 0, 0)
                    For i = 1 To .Cols - 1
                        GridHeader = Optimization_Mod.CVConstraints.ConstraintSet(i).SetName
                        ConstraintPriority = Optimization_Mod.CVConstraints.ConstraintSet(i).ConstraintIndex(1)
                        If Optimization_Mod.CVConstraints.ConstraintSet(i).ConstraintValue(1) <> Single.MinValue Then
                            ConstraintValue = CommonStrings.ToSTR(Optimization_Mod.CVConstraints.ConstraintSet(i).ConstraintValue(1))
                            If (Optimization_Mod.CVConstraints.ConstraintSet(i).ConstraintUnits(1) = "None") Then
                                ConstraintUnits = NAConstant
                            Else
                                ConstraintUnits = Optimization_Mod.CVConstraints.ConstraintSet(i).ConstraintUnits(1)
                            End If
                            Select Case Optimization_Mod.CVConstraints.ConstraintMinMax(ConstraintPriority)
                                Case -1
                                    ConstraintComparison = "> "
                                Case 1
                                    ConstraintComparison = "< "
                                Case Else
                                    ConstraintComparison = ""
                            End Select
                            UnitType = If(Optimization_Mod.CVConstraints.ConstraintSet(i) Is Nothing, ConstraintUnits, _
                                          Units_Mod.GetCustomDisplayUnit(Optimization_Mod.CVConstraints.ConstraintSet(i).ConstraintUnitType(1), ConstraintUnits))

                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & "( " & ConstraintComparison & " " & ConstraintValue & _
                            If(ConstraintUnits = "N/A", "", " " & UnitType) & " )"
                        Else
                            ConstraintUnits = "Undefined"
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & If(ConstraintUnits = "N/A", "", "( " & ConstraintUnits & " )")
                        End If
                        CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, i, 0, i)
                    Next i
                End With

            ' Junctions use one extra fixed column, so the layout differs from the other three
            ' branches.
            Case constraintTypeEnum.constraintJcts
                With GRD_DesignReqApplication
                    .RowHeight(0) = 40
                    .Cell(CellPropertySettings.flexcpText, 0, 0) = "General" & vbCrLf & "Junctions"
                    CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, 0, 0, 0)
                    ' Column 1 holds the fixed "Junction Type" caption and is not given an integer
                    ' tag, unlike the other header cells.
                    .Cell(CellPropertySettings.flexcpText, 0, 1) = "Junction" & vbCrLf & "Type"
                    ' Constraint sets start at column 2, so each column reads set i - 1; for
                    ' example column 2 shows set 1 and column 5 shows set 4.
                    For i = 2 To .Cols - 1
                        GridHeader = Optimization_Mod.JctConstraints.ConstraintSet(i - 1).SetName
                        ConstraintPriority = Optimization_Mod.JctConstraints.ConstraintSet(i - 1).ConstraintIndex(1)
                        If Optimization_Mod.JctConstraints.ConstraintSet(i - 1).ConstraintValue(1) <> Single.MinValue Then
                            ConstraintValue = CommonStrings.ToSTR(Optimization_Mod.JctConstraints.ConstraintSet(i - 1).ConstraintValue(1))
                            If (Optimization_Mod.JctConstraints.ConstraintSet(i - 1).ConstraintUnits(1) = "None") Then
                                ConstraintUnits = NAConstant
                            Else
                                ConstraintUnits = Optimization_Mod.JctConstraints.ConstraintSet(i - 1).ConstraintUnits(1)
                            End If
                            Select Case Optimization_Mod.JctConstraints.ConstraintMinMax(ConstraintPriority)
                                Case -1
                                    ConstraintComparison = "> "
                                Case 1
                                    ConstraintComparison = "< "
                                Case Else
                                    ConstraintComparison = ""
                            End Select
                            UnitType = If(Optimization_Mod.JctConstraints.ConstraintSet(i - 1) Is Nothing, ConstraintUnits, _
                                          Units_Mod.GetCustomDisplayUnit(Optimization_Mod.JctConstraints.ConstraintSet(i - 1).ConstraintUnitType(1), ConstraintUnits))
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & "( " & ConstraintComparison & " " & ConstraintValue & _
                            If(ConstraintUnits = "N/A", "", " " & UnitType) & " )"
                        Else
                            ConstraintUnits = "Undefined"
                            .Cell(CellPropertySettings.flexcpText, 0, i) = GridHeader & vbCrLf & If(ConstraintUnits = "N/A", "", "( " & ConstraintUnits & " )")
                        End If
                        ' Tags with the column index i, not the set number i - 1, so a junction
                        ' header's tag is one higher than its set.
                        CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, i, 0, i)
                    Next i
                End With
        End Select
        ' Bolding and centring are applied after every caption is written, spanning indexes 0 to
        ' Cols - 1. The junction column 1 and column 0 receive the same styling.
        CommonControls.SetGridCellBold(GRD_DesignReqApplication, True, 0, GRD_DesignReqApplication.Cols - 1)
        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, TextAlignEnum.CenterCenter, 0, GRD_DesignReqApplication.Cols - 1)

        ' Colors are applied once captions are in place and before widths are computed.
        SetDRApplicationGridColors()
        ' Starting at Integer.MinValue lets the first row's length always replace it, so after the
        ' loop GridWidth is the longest text in column 0.
        GridWidth = Integer.MinValue
        ' Includes header row 0, whose caption counts its vbCrLf characters. For example,
        ' "General" & vbCrLf & "Junctions" has length 18.
        For i = 0 To GRD_DesignReqApplication.Rows - 1
            If (GRD_DesignReqApplication.TextMatrix(i, 0).Length > GridWidth) Then
                GridWidth = GRD_DesignReqApplication.TextMatrix(i, 0).Length
            End If
        Next i
        ' Auto-sizing is called through the C1FlexGridBase type rather than the Classic grid type
        ' it is declared as; it runs before column 0's width is set by hand.
        DirectCast(GRD_DesignReqApplication, C1FlexGridBase).AutoSizeCols(20)
        ' Overrides the auto-size result for column 0 only, with 5 units per character plus 20.
        ' For example, the longest text "Common Size Groups" (18 characters) gives 18 * 5 + 20 =
        ' 110.
        GRD_DesignReqApplication.ColWidth(0) = (GridWidth * 5) + 20
    End Sub

End Class
