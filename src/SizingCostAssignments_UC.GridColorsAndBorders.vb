' Colours each row and draws the header and row borders of the size/cost assignment grid, with a
' different column layout for each object type. Sized objects (mass blends, pipes) get an
' individual column, one column per common-size group and the sizing option columns. Costing-only
' objects (CVs, pumps) get material, installation and maintenance sections, each made of a first
' column followed by one column per group of that kind. Other types get a two-column label area
' and the three option columns. Colours come from the SizingColors preferences, lightened with
' ControlPaint, and group counts are read from Optimization_Mod on every call, so the grdcol*
' positions must agree with those counts.
Imports C1.Win.C1FlexGrid.Classic

Partial Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Colours one grid row for its selection state and the object type shown. A selected row gets
    ''' one highlight colour across every column from grdcolObjType to the last column, then returns
    ''' early. Otherwise each column band gets its own lightened preference colour, and the fixed
    ''' cell of column 0 is set to the system control colour.
    ''' </summary>
    Private Sub SetGridRowColors(ByRef LocalObjectType As sizecostTypeEnum, ByRef irow As Integer)

        'the first 2 columns use the same background as flex grid fixed cols, therefore they always get overwritten
        'when the fixed col background color changes. So the have different colors and forecolors

        Dim TotalNumGroups As Integer

        ' GridSelectionArray is indexed by grid row, so it needs an entry for irow. A selected row
        ' skips all per-type colouring below, so the band colours come back only when the row is
        ' coloured again while unselected.
        If Me.GridSelectionArray(irow) = True Then
            CommonControls.SetGridCellColor(GRD_SizeCostAssignments, SystemColors.ActiveCaption, irow, grdcolObjType, irow, GRD_SizeCostAssignments.Cols - 1)
            ' The object-type cell is also set as a fixed cell colour, because the note above says
            ' its background follows the fixed column colour. Junction rows have a second label
            ' column at grdcolObjType + 1, which is highlighted the same way.
            CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, SystemColors.ActiveCaption, irow, grdcolObjType)
            If LocalObjectType = sizecostTypeEnum.sizecostJcts Then
                CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, SystemColors.ActiveCaption, irow, grdcolObjType + 1)
            End If
            Exit Sub
        End If

        Select Case LocalObjectType
            Case sizecostTypeEnum.sizecostMassBlends, sizecostTypeEnum.sizecostPipes     'sized Objects only
                ' The group band covers one column per common-size group, starting at
                ' grdcolStartGroupNames. For example, with grdcolStartGroupNames = 3 and 2 groups
                ' it paints columns 3 to 4.
                TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)


                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, GRD_SizeCostAssignments.BackColorFixed, irow, grdcolObjType, irow, grdcolObjType)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup)), irow, grdcolIndidual, irow, grdcolIndidual)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), irow, grdcolStartGroupNames, irow, grdcolStartGroupNames + TotalNumGroups - 1)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized)), irow, grdcolSizeObject, irow, grdcolSizeObjIgnoreExisting)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly)), irow, grdcolDontSizeIncCost)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized)), irow, grdcolDontSizeNoCost)
                ' The fixed cell of column 0 is set to the system control colour on every
                ' unselected row.
                CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, SystemColors.Control, irow, 0)

            Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps           'costing only objects 

                ' Each cost section starts with one column in the stronger Light shade of the
                ' not-in-group colour. Its group columns follow in the paler LightLight shade of
                ' the group colour.
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup)), irow, grdcolMaterialStart)
                ' The group band is painted only when the section has columns past its first one.
                ' For example, material start 5 and installation start 6 means no groups, and the
                ' empty range 6 to 5 is never passed.
                If grdcolMaterialStart + 1 <> grdcolInstallationStart Then
                    CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), irow, grdcolMaterialStart + 1, irow, grdcolInstallationStart - 1)
                End If
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup)), irow, grdcolInstallationStart)
                If grdcolInstallationStart + 1 <> grdcolMaintenanceStart Then
                    CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), irow, grdcolInstallationStart + 1, irow, grdcolMaintenanceStart - 1)
                End If
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup)), irow, grdcolMaintenanceStart)
                ' Maintenance is the last section, so its group band runs to the final grid
                ' column. If the section's first column is already the last column, nothing more
                ' is painted.
                If grdcolMaintenanceStart + 1 <> GRD_SizeCostAssignments.Cols Then
                    CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), irow, grdcolMaintenanceStart + 1, irow, GRD_SizeCostAssignments.Cols - 1)
                End If
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized)), irow, grdcolSizeObject)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly)), irow, grdcolDontSizeIncCost)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized)), irow, grdcolDontSizeNoCost)
                CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, SystemColors.Control, irow, 0)

            Case Else
                ' Other object types use two label columns, and both keep the fixed background
                ' colour. The fixed colour of the second label column is reset to the control
                ' colour below, which reverses what the selected path sets for junctions.
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, GRD_SizeCostAssignments.BackColorFixed, irow, grdcolObjType, irow, grdcolObjType + 1)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized)), irow, grdcolSizeObject)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly)), irow, grdcolDontSizeIncCost)
                CommonControls.SetGridCellColor(GRD_SizeCostAssignments, System.Windows.Forms.ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized)), irow, grdcolDontSizeNoCost)
                CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, SystemColors.Control, irow, 0)
                CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, SystemColors.Control, irow, grdcolObjType + 1)
        End Select

    End Sub


    ''' <summary>
    ''' Draws the borders of header rows 0 to 2 for the given object type; the first argument of
    ''' each Draw call is the grid row. Four Select blocks run in turn: label and group sections,
    ''' the grdcolSizeObject header cell, the option subheaders, and the closing bottom lines. The
    ''' cases in each block must therefore describe the same column layout.
    ''' </summary>
    Private Sub SetGridHeaderBorders(ByRef LocalObjectType As sizecostTypeEnum)


        Dim TotalNumGroups As Integer
        Dim groupcount As Integer
        Dim colcount As Integer
        With GRD_SizeCostAssignments

            .DrawBottomBorder(0, grdcolObjType, 1)
            .DrawRightBorder(0, grdcolObjType, 3)

            Select Case LocalObjectType
                Case sizecostTypeEnum.sizecostMassBlends, sizecostTypeEnum.sizecostPipes         'sized Objects only
                    .DrawBottomBorder(0, grdcolObjType, 1)
                    .DrawRightBorder(0, grdcolObjType, 3)
                    TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)


                    .DrawRightBorder(0, grdcolIndidual, 1)
                    .DrawBottomBorder(0, grdcolIndidual, 1)

                    ' Calls with five arguments name a second cell, so one call covers a span of
                    ' cells rather than a single cell.
                    .DrawRightBorder(1, grdcolIndidual, 2, grdcolIndidual, 1)
                    .DrawBottomBorder(1, grdcolIndidual, 1)

                    'these borders assume the selected parameters (1 row common size parameter for all groups) are shown
                    If TotalNumGroups > 0 Then
                        ' Row 1 holds one cell over all groups, so its bottom border runs from
                        ' grdcolStartGroupNames to the last group column.
                        .DrawRightBorder(1, grdcolStartGroupNames, 1, grdcolStartGroupNames, 1)
                        .DrawBottomBorder(1, grdcolStartGroupNames, 1, grdcolStartGroupNames + TotalNumGroups - 1, 1)

                        ' colcount starts one column before the first group column and is
                        ' incremented before use, so each group column gets a right border in row
                        ' 2. For example, grdcolStartGroupNames = 3 with 2 groups gives columns 3
                        ' and 4.
                        colcount = grdcolStartGroupNames - 1
                        For groupcount = 1 To TotalNumGroups
                            colcount = colcount + 1
                            .DrawRightBorder(2, colcount, 1)
                        Next
                    End If

                Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps               'costing only objects
                    .DrawBottomBorder(0, grdcolObjType, 1)
                    .DrawRightBorder(0, grdcolObjType, 3)

                    'the material cost section 
                    .DrawRightBorder(0, grdcolMaterialStart, 1)
                    .DrawBottomBorder(0, grdcolMaterialStart, 1)

                    ' Each cost section reads its own group count, using a pump or CV group type,
                    ' and overwrites TotalNumGroups before its borders are drawn.
                    If LocalObjectType = sizecostTypeEnum.sizecostPumps Then
                        TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                    ElseIf LocalObjectType = sizecostTypeEnum.sizecostCVs Then
                        TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
                    End If

                    .DrawRightBorder(1, grdcolMaterialStart, 1)
                    .DrawBottomBorder(1, grdcolMaterialStart, 1)

                    ' The loop bound is inclusive of start + TotalNumGroups, so it covers the
                    ' section's first column plus one column per group. For example,
                    ' grdcolMaterialStart = 4 with 2 groups draws row-2 right borders on columns
                    ' 4, 5 and 6.
                    For colcount = grdcolMaterialStart To grdcolMaterialStart + TotalNumGroups
                        .DrawRightBorder(2, colcount, 1)
                    Next colcount

                    'the installation cost section 
                    If LocalObjectType = sizecostTypeEnum.sizecostPumps Then
                        TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                    ElseIf LocalObjectType = sizecostTypeEnum.sizecostCVs Then
                        TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)

                    End If

                    .DrawRightBorder(1, grdcolInstallationStart, 1)
                    .DrawBottomBorder(1, grdcolInstallationStart, 1)

                    For colcount = grdcolInstallationStart To grdcolInstallationStart + TotalNumGroups
                        .DrawRightBorder(2, colcount, 1)
                    Next colcount


                    'the maintenance cost section
                    If LocalObjectType = sizecostTypeEnum.sizecostPumps Then
                        TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                    ElseIf LocalObjectType = sizecostTypeEnum.sizecostCVs Then
                        TotalNumGroups = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
                    End If


                    .DrawRightBorder(1, grdcolMaintenanceStart, 1)
                    .DrawBottomBorder(1, grdcolMaintenanceStart, 1)

                    ' As in the other two sections, the inclusive bound gives TotalNumGroups + 1
                    ' bordered columns.
                    For colcount = grdcolMaintenanceStart To grdcolMaintenanceStart + TotalNumGroups
                        .DrawRightBorder(2, colcount, 1)
                    Next colcount

                ' Other types have a two-column label area. The first label column gets
                ' right-border value 1, and the value 3 that marks block edges elsewhere goes
                ' after the second label column.
                Case Else
                    .DrawRightBorder(0, grdcolObjType, 1)
                    .DrawRightBorder(0, grdcolObjType + 1, 3)
                    Exit Select
            End Select

            Select Case LocalObjectType
                ' Junctions get border value 1 after the grdcolSizeObject header cell; every other
                ' type gets value 3.
                Case sizecostTypeEnum.sizecostJcts
                    .DrawRightBorder(0, grdcolSizeObject, 1)
                    .DrawBottomBorder(0, grdcolSizeObject, 1)
                Case Else
                    .DrawRightBorder(0, grdcolSizeObject, 3)
                    .DrawBottomBorder(0, grdcolSizeObject, 1)
            End Select

            Select Case LocalObjectType
                ' For sized objects, row 1 is split into two pairs: grdcolSizeObject with
                ' grdcolSizeObjIgnoreExisting, and grdcolDontSizeIncCost with
                ' grdcolDontSizeNoCost. Each column in the pairs gets a right border in row 2, and
                ' each pair gets one row-2 bottom line spanning both columns.
                Case sizecostTypeEnum.sizecostMassBlends, sizecostTypeEnum.sizecostPipes
                    .DrawRightBorder(1, grdcolSizeObject, 1)
                    .DrawBottomBorder(1, grdcolSizeObject, 1)
                    .DrawRightBorder(2, grdcolSizeObject, 1)
                    .DrawRightBorder(2, grdcolSizeObjIgnoreExisting, 1)
                    .DrawBottomBorder(2, grdcolSizeObject, 2, grdcolSizeObjIgnoreExisting, 1)

                    .DrawRightBorder(1, grdcolDontSizeIncCost, 3)
                    .DrawBottomBorder(1, grdcolDontSizeIncCost, 1)
                    .DrawRightBorder(2, grdcolDontSizeIncCost, 1)
                    .DrawRightBorder(2, grdcolDontSizeNoCost, 3)
                    .DrawBottomBorder(2, grdcolDontSizeIncCost, 2, grdcolDontSizeNoCost, 1)

                Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps
                    .DrawRightBorder(1, grdcolSizeObject, 1)
                    .DrawRightBorder(2, grdcolSizeObjIgnoreExisting, 1)
                    .DrawRightBorder(2, grdcolDontSizeIncCost, 1)
                    .DrawRightBorder(2, grdcolDontSizeNoCost, 3)
                    ' Costing types draw a single row-1 bottom border from grdcolSizeObject to
                    ' grdcolDontSizeNoCost, using the value -2 that the closing calls below also
                    ' use.
                    .DrawBottomBorder(1, grdcolSizeObject, 1, grdcolDontSizeNoCost, -2)

                Case Else
                    .DrawRightBorder(1, grdcolSizeObject, 1)
                    .DrawRightBorder(1, grdcolDontSizeIncCost, 1)
                    .DrawRightBorder(1, grdcolDontSizeNoCost, 2)
                    .DrawBottomBorder(1, grdcolSizeObject, 1, grdcolDontSizeNoCost, -2)
            End Select

            ' The closing block draws value -2 bottom lines. For sized types they run across row
            ' 2, for costing types across the cost sections from grdcolMaterialStart to the last
            ' column, and for other types on row 0 over the two label columns.
            Select Case LocalObjectType
                Case sizecostTypeEnum.sizecostMassBlends, sizecostTypeEnum.sizecostPipes
                    .DrawBottomBorder(1, grdcolIndidual, -2)
                    .DrawBottomBorder(2, grdcolObjType, 2, grdcolDontSizeNoCost, -2)

                Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps
                    ' For costing types, the object-type column gets its closing bottom line at
                    ' row 0 rather than row 2.
                    .DrawBottomBorder(0, grdcolObjType, 0, 0, -2)
                    .DrawBottomBorder(2, grdcolMaterialStart, 2, .Cols - 1, -2)

                Case Else
                    .DrawBottomBorder(0, grdcolObjType, 0, grdcolObjType + 1, -2)
            End Select


        End With
    End Sub

    ''' <summary>
    ''' Draws the vertical separators of one data row by object type. Value 3 goes on the edges of
    ''' the main blocks and value 1 between subsections, and then the last column gets a right
    ''' border for every type. It takes a row index, so, like SetGridRowColors, it is applied one
    ''' row at a time.
    ''' </summary>
    Private Sub SetGridRowBorders(ByRef LocalObjectType As sizecostTypeEnum, ByRef irow As Integer)

        With GRD_SizeCostAssignments
            Select Case LocalObjectType
                Case sizecostTypeEnum.sizecostMassBlends, sizecostTypeEnum.sizecostPipes            'sized Objects only
                    .DrawRightBorder(irow, grdcolObjType, 3)
                    .DrawRightBorder(irow, grdcolDontSizeNoCost, 3)
                    .DrawRightBorder(irow, grdcolIndidual, 1)
                    .DrawRightBorder(irow, grdcolSizeObjIgnoreExisting, 1)

                Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps               'costing only objects
                    .DrawRightBorder(irow, grdcolObjType, 3)
                    .DrawRightBorder(irow, grdcolDontSizeNoCost, 3)
                    ' Costing rows mark the start of the installation and maintenance sections
                    ' with left borders. These are the same columns whose cells get the Light
                    ' not-in-group colour.
                    .DrawLeftBorder(irow, grdcolInstallationStart, 1)
                    .DrawLeftBorder(irow, grdcolMaintenanceStart, 1)

                Case Else
                    .DrawRightBorder(irow, grdcolObjType, 1)
                    .DrawRightBorder(irow, grdcolObjType + 1, 3)
            End Select

            ' This call sits after the Select, so the right border of the last column is drawn for
            ' every object type.
            .DrawRightBorder(irow, .Cols - 1, 1)
        End With
    End Sub


End Class
