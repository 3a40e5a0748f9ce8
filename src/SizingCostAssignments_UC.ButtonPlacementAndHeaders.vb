' Overlays and colours the header area of a size/cost assignment grid. It places a sort-direction
' icon in the header cell that matches the current sort mode, sizes the button holder to the
' grid's column extents, aligns the option buttons under their header columns, clears row
' selections and paints the fixed header rows for the active object type. The methods share the
' sort fields, ActiveSizeCostObjType and the grdcol* column indexes, so the grid's columns must
' already be laid out before any of them runs. ShowHidePlaceButtons ends by calling
' SetButtonLocations. Calling PlaceSortIcon with adjustFlag True relies on an earlier call with
' False having set the icon image and visibility.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' With adjustFlag True only the icon's position is recomputed, for example after the grid
    ''' moves. The image, the visibility and previousSortColumn/previousSortType are left exactly as
    ''' an earlier full call set them.
    ''' </summary>
    Private Sub PlaceSortIcon(Optional ByVal adjustFlag As Boolean = False)

        With GRD_SizeCostAssignments
            ' Because the icon is made a child of the grid, its Location is in grid coordinates,
            ' so the cell's flexcpLeft/flexcpTop values can be used for it directly.
            .Controls.Add(PIC_SortIcon)

            ' When the sort is indeterminate, no icon is shown and the column headers are rebuilt
            ' instead.
            If SortingIndeterminate Then
                PIC_SortIcon.Visible = False
                SetColumnHeaders()
            Else

                If adjustFlag = False Then
                    If SortAscending Then
                        PIC_SortIcon.Image = My.Resources.Sizing_chevronUp_Bold
                    Else
                        PIC_SortIcon.Image = My.Resources.Sizing_ChevronDown_Bold
                    End If
                End If

                ' Each sort mode maps to one header cell (row, column). For example,
                ' sortTypeNotInGroup gives row 1 in the column just left of grdcolStartGroupNames,
                ' and sortTypeAllGroupsIncludeNotInGroup gives the same column at row 0. A
                ' sortType that matches no branch keeps the default of 0,0, the same cell as
                ' sortTypeNumber.
                Dim desiredSortColumn As Integer = 0
                Dim desiredSortRow As Integer = 0
                If sortType = sortTypeEnum.sortTypeSingleGroup Then
                    desiredSortColumn = SortColumn
                    desiredSortRow = 2
                ElseIf sortType = sortTypeEnum.sortTypeNotInGroup Then
                    desiredSortColumn = grdcolStartGroupNames - 1
                    desiredSortRow = 1
                ElseIf sortType = sortTypeEnum.sortTypeAllGroupsExcludeNotInGroup Then
                    desiredSortColumn = grdcolStartGroupNames
                    desiredSortRow = 1
                ElseIf sortType = sortTypeEnum.sortTypeAllGroupsIncludeNotInGroup Then
                    desiredSortColumn = grdcolStartGroupNames - 1
                    desiredSortRow = 0
                ElseIf sortType = sortTypeEnum.sortTypeNumber Then
                    desiredSortColumn = 0
                    desiredSortRow = 0
                ElseIf sortType = sortTypeEnum.sortTypeJctType Then
                    ' The junction-type column only exists when junctions are shown. For any other
                    ' object type the method returns without moving the icon or refreshing the
                    ' grid.
                    If ActiveSizeCostObjType <> sizecostTypeEnum.sizecostJcts Then Exit Sub
                    desiredSortColumn = 1
                    desiredSortRow = 0
                End If
                ' If the grid currently has fewer rows or columns than the target cell needs, the
                ' icon is left where it is.
                If desiredSortColumn >= .Cols Or desiredSortRow >= .Rows Then Exit Sub
                ' X is the cell's left edge plus 5. Y centres the icon vertically and is rounded
                ' up: with a cell top of 20, a cell height of 30 and an icon height of 16, Y = 20
                ' + 15 - 8 = 27.
                PIC_SortIcon.Location = New Point(.Cell(CellPropertySettings.flexcpLeft, desiredSortRow, desiredSortColumn) + 5,
                                              System.Math.Ceiling(.Cell(CellPropertySettings.flexcpTop, desiredSortRow, desiredSortColumn) + 0.5 * .Cell(CellPropertySettings.flexcpHeight, desiredSortRow, desiredSortColumn) - 0.5 * PIC_SortIcon.Height))

                ' Only a full placement records the cell and mode that the icon now marks.
                If adjustFlag = False Then
                    PIC_SortIcon.Visible = True
                    previousSortColumn = desiredSortColumn
                    previousSortType = sortType
                End If
                .Refresh()


            End If

        End With

    End Sub

    ''' <summary>
    ''' Resets the flag for every grid row and restyles that row's borders and colours, then
    ''' refreshes the button states and the selection count. GridSelectionArray must have at least
    ''' .Rows entries.
    ''' </summary>
    Private Sub ClearGridSelections()

        With GRD_SizeCostAssignments
            For rowIndex As Integer = 0 To .Rows - 1
                GridSelectionArray(rowIndex) = False
                SetGridRowBorders(ActiveSizeCostObjType, rowIndex)
                SetGridRowColors(ActiveSizeCostObjType, rowIndex)
            Next
            SetButtonsSelected()
            UpdateSelectionCount()

        End With

    End Sub


    ''' <summary>
    ''' The grid's current row, column and horizontal scroll position are saved because .Row is set
    ''' to 0 during layout; they are restored before the buttons are placed. For junctions the
    ''' holder is hidden and the method returns before changing the row, so no restore is needed and
    ''' SetButtonLocations is not called.
    ''' </summary>
    Private Sub ShowHidePlaceButtons()
        Dim prevRow As Integer
        Dim prevCol As Integer
        Dim prevScrollPos As Integer
        With GRD_SizeCostAssignments
            prevRow = .Row
            prevCol = .Col
            prevScrollPos = .ScrollPosition.X

            Select Case ActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostJcts
                    FRM_ButtonHolder.Visible = False
                    Exit Sub
            End Select

            .Row = 0
            Dim ButtonWidth As Integer
            ' ButtonWidth is the right edge (left + width) of the column just before
            ' grdcolIndidual for pipes, or before grdcolMaterialStart for other types. The holder
            ' then spans from that edge to the parent's right edge with 3 px of overlap: a parent
            ' 800 wide and an edge at 300 give a width of 503.
            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
                ButtonWidth = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpLeft, 0, grdcolIndidual - 1) + GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpWidth, 0, grdcolIndidual - 1)
            Else
                ButtonWidth = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpLeft, 0, grdcolMaterialStart - 1) + GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpWidth, 0, grdcolMaterialStart - 1)
            End If
            ' An edge at 5000 or more, or a holder with no parent, leaves the holder's width and
            ' the move-holder's position unchanged.
            If ButtonWidth >= 5000 Then  'things get warped if too big
            Else
                If FRM_ButtonHolder.Parent Is Nothing Then
                Else
                    FRM_ButtonHolder.Width = FRM_ButtonHolder.Parent.Width - ButtonWidth + 3
                    ' The move-button holder is placed flush against the left side of the button
                    ' holder.
                    FRM_MoveButtonHolder.Left = FRM_ButtonHolder.Left - FRM_MoveButtonHolder.Width
                End If
            End If

            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
                BTN_MoveSelected.Visible = True
            Else
                BTN_MoveSelected.Visible = False
            End If

            ' For pumps and control valves, the holder is hidden when the grid has exactly four
            ' rows. All other types always show it.
            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Or ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
                If GRD_SizeCostAssignments.Rows = 4 Then
                    FRM_ButtonHolder.Visible = False
                Else
                    FRM_ButtonHolder.Visible = True
                End If
            Else
                FRM_ButtonHolder.Visible = True
            End If

            ' The saved cursor position and horizontal scroll are restored so the layout pass
            ' leaves no visible change to the grid.
            .Row = prevRow
            .Col = prevCol
            .ScrollPosition = New Point(prevScrollPos, .ScrollPosition.Y)
        End With

        SetButtonLocations()
        GRD_SizeCostAssignments.Invalidate()
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' The four option buttons copy BTN_NewGroup's Top and Height so they sit in one row. Each
    ''' one's Left and Width come from the row 2 cell of its column, inset by 2 px on the left and
    ''' narrowed by 4 px (8 px for BTN_NoInclude). Any button narrower than 50 px is hidden.
    ''' </summary>
    Public Sub SetButtonLocations()

        With FRM_MoveButtonHolder
            .Dock = DockStyle.Fill
            .BringToFront()
        End With


        ' AutoSize is turned off so that the explicit Width and Height assignments below are not
        ' overridden by the button's text size.
        BTN_AlwaysInclude.AutoSize = False
        BTN_SizeChanges.AutoSize = False
        BTN_IncludeNoSize.AutoSize = False
        BTN_NoInclude.AutoSize = False

        BTN_AlwaysInclude.Top = BTN_NewGroup.Top
        BTN_SizeChanges.Top = BTN_NewGroup.Top
        BTN_IncludeNoSize.Top = BTN_NewGroup.Top
        BTN_NoInclude.Top = BTN_NewGroup.Top
        BTN_AlwaysInclude.Height = BTN_NewGroup.Height
        BTN_SizeChanges.Height = BTN_NewGroup.Height
        BTN_IncludeNoSize.Height = BTN_NewGroup.Height
        BTN_NoInclude.Height = BTN_NewGroup.Height

        BTN_AlwaysInclude.Left = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpLeft, 2, grdcolSizeObject) + 2
        BTN_SizeChanges.Left = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpLeft, 2, grdcolSizeObjIgnoreExisting) + 2
        BTN_IncludeNoSize.Left = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpLeft, 2, grdcolDontSizeIncCost) + 2
        BTN_NoInclude.Left = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpLeft, 2, grdcolDontSizeNoCost) + 2

        ' For example, a column 120 wide gives a visible 116 px button, while a column 52 wide
        ' gives a 48 px button, which is hidden.
        BTN_AlwaysInclude.Width = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpWidth, 2, grdcolSizeObject) - 4
        If BTN_AlwaysInclude.Width < 50 Then BTN_AlwaysInclude.Visible = False Else BTN_AlwaysInclude.Visible = True
        BTN_SizeChanges.Width = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpWidth, 2, grdcolSizeObjIgnoreExisting) - 4
        If BTN_SizeChanges.Width < 50 Then
            BTN_SizeChanges.Visible = False
        Else
            ' Even when the column is wide enough, BTN_SizeChanges is shown only for pipes.
            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then BTN_SizeChanges.Visible = True Else BTN_SizeChanges.Visible = False
        End If

        BTN_IncludeNoSize.Width = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpWidth, 2, grdcolDontSizeIncCost) - 4
        If BTN_IncludeNoSize.Width < 50 Then BTN_IncludeNoSize.Visible = False Else BTN_IncludeNoSize.Visible = True
        BTN_NoInclude.Width = GRD_SizeCostAssignments.Cell(CellPropertySettings.flexcpWidth, 2, grdcolDontSizeNoCost) - 8
        If BTN_NoInclude.Width < 50 Then BTN_NoInclude.Visible = False Else BTN_NoInclude.Visible = True

    End Sub

    ''' <summary>
    ''' The whole of row 0 is painted light gray first. Group colours for rows 1 and 2 follow, and
    ''' then the sizing-option colours, which override any cells the group pass also touched. For
    ''' pipes, the common-size group headers span numCSGMaterial columns from grdcolStartGroupNames:
    ''' 3 groups starting at column 5 colour columns 5 to 7, with the base colour on row 1 and a
    ''' lighter shade on row 2.
    ''' </summary>
    Private Sub SetGridHeaderColors(ByRef LocalObjectType As sizecostTypeEnum)
        Dim numCSGMaterial As Integer
        Dim numCSGCost As Integer

        With GRD_SizeCostAssignments
            CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, Color.LightGray, 0, 0, 0, .Cols - 1)
            Select Case LocalObjectType
                Case sizecostTypeEnum.sizecostPipes
                    numCSGMaterial = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), 1, grdcolIndidual, 1, grdcolIndidual)
                    ' A count of zero or less means there are no common-size group columns to
                    ' colour.
                    If numCSGMaterial <= 0 Then
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), 1, grdcolStartGroupNames, 1, grdcolStartGroupNames + numCSGMaterial - 1)
                        CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), 2, grdcolStartGroupNames, 2, grdcolStartGroupNames + numCSGMaterial - 1)
                    End If
                Case sizecostTypeEnum.sizecostPumps, sizecostTypeEnum.sizecostCVs
                    If LocalObjectType = sizecostTypeEnum.sizecostPumps Then
                        numCSGCost = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                        numCSGCost = numCSGCost + GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                        numCSGCost = numCSGCost + GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)

                    ElseIf LocalObjectType = sizecostTypeEnum.sizecostCVs Then
                        numCSGCost = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
                        numCSGCost = numCSGCost + GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
                        numCSGCost = numCSGCost + GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
                    End If
                    ' For pumps and control valves, row 1 is group-coloured from
                    ' grdcolMaterialStart to the last column. Row 2 is split into material,
                    ' installation and maintenance sections. In each section the first column gets
                    ' the not-in-group colour and the remaining columns get the lighter group
                    ' colour.
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), 1, grdcolMaterialStart, 1, GRD_SizeCostAssignments.Cols - 1)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), 2, grdcolMaterialStart)
                    ' If the next section starts immediately after this one's first column, the
                    ' section has no group columns and its lighter-colour range is skipped.
                    If grdcolMaterialStart + 1 = grdcolInstallationStart Then
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), 2, grdcolMaterialStart + 1, 2, grdcolInstallationStart - 1)
                    End If
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), 2, grdcolInstallationStart)
                    If grdcolInstallationStart + 1 = grdcolMaintenanceStart Then
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), 2, grdcolInstallationStart + 1, 2, grdcolMaintenanceStart - 1)
                    End If
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), 2, grdcolMaintenanceStart)
                    ' The maintenance section runs to the last grid column, so its end is checked
                    ' against .Cols.
                    If grdcolMaintenanceStart + 1 = .Cols Then
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)), 2, grdcolMaintenanceStart + 1, 2, .Cols - 1)
                    End If

            End Select

            ' For pipes, row 1 colours the two sizing columns and the two not-sized columns as
            ' ranges. Row 2 gives the sizing columns a lighter shade, and the cost-only and
            ' not-sized columns separate, lightest shades. For other types, only single cells on
            ' row 1 are coloured.
            Select Case LocalObjectType
                Case sizecostTypeEnum.sizecostPipes
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized), 1, grdcolSizeObject, 1, grdcolSizeObjIgnoreExisting)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized)), 2, grdcolSizeObject, 2, grdcolSizeObjIgnoreExisting)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized)), 1, grdcolDontSizeIncCost, 1, grdcolDontSizeNoCost)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly)), 2, grdcolDontSizeIncCost)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized)), 2, grdcolDontSizeNoCost)
                Case Else
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized), 1, grdcolSizeObject)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly)), 1, grdcolDontSizeIncCost)
                    CommonControls.SetGridFixedBackColor(GRD_SizeCostAssignments, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized)), 1, grdcolDontSizeNoCost)
            End Select
        End With
    End Sub


End Class
