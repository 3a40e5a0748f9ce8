' Sizes, hides and greys columns and rows of the assignment and modify grids for the chosen object
' type, and places the unit buttons over the modify grid's header. The counts of CostDBs and
' EnergyDBs set the assignment grid's column layout: cost-database columns follow column 3, and
' energy-database columns start at 3 + CostDBs.Count + 1. When a list is empty, its columns lose
' their radio buttons, are greyed, and FlashCDBs or FlashEDBs is set. For junctions,
' FormatModifyGrid copies the widths of the assignment grid's first two columns as they stand when
' it runs.
Option Compare Text

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    Private Sub PlaceUnitButtonsOnModifyGrid()
        ' This will put the unit buttons on the modify grid where they are supposed to be.

        With GRD_DBModify
            ' Only the multipliers button is added to the grid here, so its bounds are measured
            ' from the grid's own corner.
            .Controls.Add(BTN_MultipliersUnits)
            Dim myPosition As New Rectangle

            ' X puts the button in the right half of the multipliers end column. For example, if
            ' the column has left 300 and width 200, X = 300 + 100 - 2 + 20 = 418, the width is
            ' 80, and the button ends at 498, just inside the column edge at 500.
            myPosition.X = CSng(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, _
                                 1, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol))) + _
                                .ColWidth(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)) / 2 - 2 + 20

            ' Y and Height inset the button by 1 pixel at the top and bottom of header row 0.
            myPosition.Y = CSng(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpTop, _
                                 0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol))) + 1
            myPosition.Height = .RowHeight(0) - 2
            myPosition.Width = .ColWidth(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)) / 2 - 20

            BTN_MultipliersUnits.Bounds = myPosition
            ' Both unit buttons get the same rectangle and occupy the same spot.
            BTN_DurationUnits.Bounds = myPosition

        End With

    End Sub

#Region "Assignment Grid Formatting"
    Private Sub FormatAssignmentGrid(ByVal objectType As dbObjectTypeEnum)
        Dim myRow As Integer

        GRD_DBAssignments.ColWidth(2) = 70
        GRD_DBAssignments.ColWidth(3) = 70

        ' Pump columns use selectedTab, while hiding column 1 uses the objectType argument. With 2
        ' cost databases, columns 4 and 5 get width 90.
        If selectedTab = dbObjectTypeEnum.dbPumps Then
            GRD_DBAssignments.ColWidth(2 + CostDBs.Count) = 90
            GRD_DBAssignments.ColWidth(3 + CostDBs.Count) = 90
        End If

        ' Rows 0 and 1 are header rows. Data rows start at 2, which is why the loops below begin
        ' there.
        GRD_DBAssignments.RowHeight(1) = 30
        GRD_DBAssignments.RowHeight(0) = 24
        GRD_DBAssignments.ShowCellLabels = True
        If objectType <> dbObjectTypeEnum.dbJcts Then
            GRD_DBAssignments.ColWidth(1) = 0
        End If

        GRD_DBAssignments.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns

        ' With no cost databases, only the all-CDBs column stays visible, as a wide greyed
        ' placeholder without radio buttons.
        If CostDBs.Count = 0 Then
            Me.FlashCDBs = True
            GRD_DBAssignments.ColWidth(GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs)) = 140
            GRD_DBAssignments.ColHidden(GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs)) = True
            For myRow = 2 To GRD_DBAssignments.Rows - 1
                CommonControls.SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, myRow, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs))
                If selectedTab = dbObjectTypeEnum.dbPipes Then
                    ' For pipes, rows marked rowNotInGroup keep their colour and are not greyed.
                    If Not GRD_DBAssignments.RowData(myRow) = dbGRDAssignPipeRowTypeEnum.rowNotInGroup Then
                        CommonControls.SetGridCellColor(GRD_DBAssignments, System.Drawing.SystemColors.ControlLight, myRow, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs))
                    End If
                Else
                    CommonControls.SetGridCellColor(GRD_DBAssignments, System.Drawing.SystemColors.ControlLight, myRow, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs))
                End If
            Next

        Else
            Me.FlashCDBs = False

        End If
        If selectedTab = dbObjectTypeEnum.dbPumps Then
            ' With no energy databases, the single column at 3 + CostDBs.Count + 1 is the
            ' placeholder. For example, with no cost databases this is column 4, which is widened
            ' to 200 and greyed.
            If EnergyDBs.Count = 0 Then
                Me.FlashEDBs = True
                GRD_DBAssignments.ColWidth(3 + CostDBs.Count + 1) = 200

                For myRow = 2 To GRD_DBAssignments.Rows - 1
                    CommonControls.SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, myRow, 3 + CostDBs.Count + 1)
                    CommonControls.SetGridCellColor(GRD_DBAssignments, System.Drawing.SystemColors.ControlLight, myRow, 3 + CostDBs.Count + 1)

                Next
            Else
                Me.FlashEDBs = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the operation cost type is info-only or is among the objective cost types,
    ''' which are indexed from 1. When it returns True, no columns are changed.
    ''' </summary>
    Private Function CheckForShowEDBs() As Boolean
        ' If there are constraints based on intervals or partial cycle costs, then Energy
        ' databases are required.

        Dim myBool As Boolean

        myBool = False
        If Optimization_Mod.OptimizationData.InfoOnlyCostTypes.Contains(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation) Then
            myBool = True
        Else
            For myCostIndx As Integer = 1 To Optimization_Mod.OptimizationData.NumObjectiveCostTypes
                If Optimization_Mod.OptimizationData.ObjectiveCostType(myCostIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation Then
                    myBool = True
                    Exit For
                End If
            Next
        End If

        ' If energy databases are not needed, one column per energy database is hidden, or the
        ' single placeholder column if there are none. For example, with 2 cost and 3 energy
        ' databases, columns 6, 7 and 8 are hidden.
        If Not myBool Then
            If EnergyDBs.Count = 0 Then
                GRD_DBAssignments.ColHidden(3 + CostDBs.Count + 1) = True
            Else
                For myIndx As Integer = 0 To EnergyDBs.Count - 1
                    GRD_DBAssignments.ColHidden(3 + CostDBs.Count + myIndx + 1) = True
                Next
            End If
            BTN_AddEDB.Visible = False
        End If
        Return myBool
    End Function
#End Region

#Region "Modify Grid Formatting"
    Private Sub FormatModifyGrid(ByVal objectType As dbObjectTypeEnum)
        Dim myCol As Integer

        GRD_DBModify.RowHidden(2) = True
        ' Column 1 keeps its width only for junctions or for an objectType of 0.
        If objectType <> dbObjectTypeEnum.dbJcts And objectType <> 0 Then
            GRD_DBModify.ColWidth(1) = 0
        End If

        If objectType = dbObjectTypeEnum.dbPipes Or objectType = dbObjectTypeEnum.dbPumps Then
            For myCol = 2 To 5
                GRD_DBModify.ColWidth(myCol) = 90
            Next
        ElseIf objectType = dbObjectTypeEnum.dbCVs Or objectType = dbObjectTypeEnum.dbJcts Then
            For myCol = 2 To 4
                GRD_DBModify.ColWidth(myCol) = 90
            Next
        End If

        If objectType = dbObjectTypeEnum.dbPumps Or objectType = dbObjectTypeEnum.dbCVs Then
            GRD_DBModify.ShowCellLabels = True
        End If
        GRD_DBModify.RowHeight(1) = 30
        GRD_DBModify.RowHeight(0) = 24

        GRD_DBModify.ColWidth(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurFull)) = 70
        GRD_DBModify.ColWidth(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurPartial)) = 70
        ' Copying the widths lines up the junction modify grid's first two columns with the
        ' assignment grid above it.
        If objectType = dbObjectTypeEnum.dbJcts Then
            GRD_DBModify.ColWidth(0) = GRD_DBAssignments.ColWidth(0)
            GRD_DBModify.ColWidth(1) = GRD_DBAssignments.ColWidth(1)
        End If

        ' Each type sets its own last pair of columns to 90, and the indices differ per type
        ' because each type has a different number of columns.
        If objectType = dbObjectTypeEnum.dbPipes Then
            GRD_DBModify.ColWidth(9) = 90
            GRD_DBModify.ColWidth(10) = 90
        ElseIf objectType = dbObjectTypeEnum.dbPumps Then
            GRD_DBModify.ColWidth(8) = 90
            GRD_DBModify.ColWidth(9) = 90
        ElseIf objectType = dbObjectTypeEnum.dbCVs Or objectType = dbObjectTypeEnum.dbJcts Then
            GRD_DBModify.ColWidth(7) = 90
            GRD_DBModify.ColWidth(8) = 90
        End If
    End Sub

#End Region

End Class
