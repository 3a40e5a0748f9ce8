' Lets the user choose a unit system, a unit filter level and a set of industries, and edit the
' preferred display unit for each active unit family in a two-column grid. Load fills the grid
' with one row per family whose FamilyStatus is 1, with the family index kept in RowData. It then
' calls LoadOptionsUnitSystem to set the buttons and checkboxes from the shared ParameterData. The
' option and checkbox handlers write to ParameterData, rebuild the available unit types through
' FilterUnits and AddIndustryUnitTypes, and refresh the grid. Grid edits are written back to
' ParameterData.PreferredUnits.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Friend Class OptionsUnitSystem_UC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' True only while Load runs. Setting the buttons during load fires their CheckedChanged
    ''' handlers, and this flag makes them skip ResetUnitSystem and
    ''' UpdateAllLayerParametersOnUnitsysChange.
    ''' </summary>
    Dim LoadFlag As Boolean = False

    Private Sub OptionsUnitSystem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)

        LoadFlag = True

        Dim UnitName As String
        Dim i As Integer

        With GRD_PreferredUnits
            .Visible = False 'hide the flex grid while loading
            ' One row plus FixedRows = 1 leaves only the header, so added data rows start at index
            ' 1, which is why later loops run from 1 To Rows - 1.
            .Rows = 1
            .Cols = 2
            .FixedRows = 1
            .FixedCols = 1
            .TextMatrix(0, 0) = "Unit Family"
            .TextMatrix(0, 1) = "Preferred Unit"
            ' The bound is inclusive, so family indices 0 through NUM_UNITS are all tested.
            For i = 0 To NUM_UNITS
                If UnitFamily(i).FamilyStatus = 1 Then
                    'add item
                    UnitName = UnitFamily(i).FamilyName
                    ' Drops the " Units" suffix so the first column shows only the family name.
                    UnitName = UnitName.Replace(" Units", "")
                    ' AddItem splits its text on the tab, putting the name in column 0 and the
                    ' current display unit in column 1.
                    UnitName = UnitName & vbTab & GetCustomDisplayUnit(i, ParameterData.PreferredUnits(i))
                    .AddItem(UnitName)
                    ' The family index goes into RowData because the sort below changes row
                    ' positions. Every handler finds the family through RowData, not through the
                    ' row number.
                    .RowData(.Rows - 1) = i
                End If
            Next

            .Col = 0
            ' Sorts the rows by family name in column 0, ascending and ignoring case.
            .Sort = SortSettings.flexSortStringNoCaseAscending
            .Row = 0
            .Visible = True 'unhide the flex grid after loading
        End With

        SizeGridGeneric(GRD_PreferredUnits, 10, 0, False, False)

        ' Checking the buttons here fires their handlers while LoadFlag is still True.
        LoadOptionsUnitSystem(True)

        ' The slurry checkbox is hidden, but LoadOptionsUnitSystem still sets its checked state
        ' from industry code 4.
        CHK_UnitsSlurry.Visible = False

        LoadFlag = False

    End Sub

    Friend Sub AdjustControlLocationAfterDock()
        ' Stretches the grid to fill the control below the label, leaving a 17-pixel margin. It
        ' uses the control's height after docking.
        GRD_PreferredUnits.Height = Me.Height - LBL_PreferredUnits.Top - LBL_PreferredUnits.Height - 17

    End Sub

    ''' <summary>
    ''' SetSystem True also selects the unit-system button. The unit-system handlers and
    ''' ApplyDefaultUnits pass False, so they do not re-check a button and set off another handler.
    ''' UnitSystem 0 is "both", with SIDefault choosing the metric or US variant, 1 is US and 2 is
    ''' metric. Any other value leaves the buttons as they are.
    ''' </summary>
    Private Sub LoadOptionsUnitSystem(ByVal SetSystem As Boolean)
        If SetSystem Then
            Select Case ParameterData.UnitSystem
                Case 0
                    If ParameterData.SIDefault Then
                        OPT_UnitSystem_BothMetric.Checked = True
                    Else
                        OPT_UnitSystem_BothUS.Checked = True
                    End If
                Case 1
                    OPT_UnitSystem_US.Checked = True
                Case 2
                    OPT_UnitSystem_Metric.Checked = True
            End Select
        End If

        ' A Common filter with no industries maps to OPT_UnitsCommon. A Common filter with any
        ' industry maps to Common plus industry. Any other filter maps to All.
        If ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelCommon Then
            If ParameterData.UnitIndustries.Count = 0 Then
                OPT_UnitsCommon.Checked = True
            Else
                OPT_UnitsCommonPlusIndustry.Checked = True
            End If
        Else
            OPT_UnitsAll.Checked = True
        End If

        ' Industry codes 0 to 4 map to the Petroleum, Civil, Pipeline, Ducting and Slurry
        ' checkboxes. Setting each box from list membership means the box handlers' Contains
        ' guards leave the list unchanged.
        If ParameterData.UnitIndustries.Contains(0) Then
            CHK_UnitsPetroleum.Checked = True
        Else
            CHK_UnitsPetroleum.Checked = False
        End If

        If ParameterData.UnitIndustries.Contains(1) Then
            CHK_UnitsCivil.Checked = True
        Else
            CHK_UnitsCivil.Checked = False
        End If

        If ParameterData.UnitIndustries.Contains(2) Then
            CHK_UnitsPipeline.Checked = True
        Else
            CHK_UnitsPipeline.Checked = False
        End If

        If ParameterData.UnitIndustries.Contains(3) Then
            CHK_UnitsDucting.Checked = True
        Else
            CHK_UnitsDucting.Checked = False
        End If

        If ParameterData.UnitIndustries.Contains(4) Then
            CHK_UnitsSlurry.Checked = True
        Else
            CHK_UnitsSlurry.Checked = False
        End If

        With GRD_PreferredUnits
            .Visible = False 'hide the flex grid while loading
            Dim intfamily As Integer
            Dim i As Integer
            ' Rewrites column 1 of every data row from PreferredUnits, so the grid shows whatever
            ' the handlers just stored. Rows whose RowData is negative are skipped.
            For i = 1 To .Rows - 1
                intfamily = .RowData(i)
                If intfamily >= 0 Then
                    .Cell(CellPropertySettings.flexcpText, i, 1) = GetCustomDisplayUnit(intfamily, ParameterData.PreferredUnits(intfamily))
                End If
            Next
            .Visible = True 'unhide the flex grid after loading
        End With

    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so BeforeEdit passes e.Cancel and a negative family index cancels the edit
    ''' directly. Otherwise the drop-down gets the unit list for the current row's family.
    ''' </summary>
    Private Sub LoadUnitCombos(ByRef Cancel As Boolean)
        Dim intfamily As Integer

        With GRD_PreferredUnits
            intfamily = .RowData(.Row)
            If intfamily < 0 Then
                Cancel = True
            Else
                .ComboList = GetGridComboUnitString(intfamily, True)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Turns the display text picked in the combo back into the internal unit string and stores it
    ''' as that family's preference. Family indices outside 0 to 44 are ignored.
    ''' </summary>
    Private Sub GRD_PreferredUnits_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PreferredUnits.AfterEdit

        With GRD_PreferredUnits
            Dim intFamily As Integer = .RowData(.Row)

            If intFamily >= 0 And intFamily <= 44 Then
                ParameterData.PreferredUnits(intFamily) = GetRENVEVIAInternalUnit(.RowData(.Row), CType(.Cell(CellPropertySettings.flexcpText, e.Row, e.Col), String))
            End If
        End With

    End Sub

    Private Sub GRD_PreferredUnits_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PreferredUnits.BeforeEdit
        ' Only column 1 of data rows can be edited. The header row and the family-name column are
        ' always cancelled.
        If e.Col = 1 And e.Row > 0 Then
            LoadUnitCombos(e.Cancel)
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub BTN_ApplyDefaultUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ApplyDefaultUnits.Click
        ApplyDefaultUnits()
    End Sub

    ''' <summary>
    ''' In EXE_Mode any runtime error here is skipped, not raised. The second ResetUnitSystem
    ''' argument is True for the two metric-leaning choices, the same split that SIDefault drives in
    ''' LoadOptionsUnitSystem.
    ''' </summary>
    Private Sub ApplyDefaultUnits()
        If EXE_Mode Then On Error Resume Next

        If OPT_UnitSystem_US.Checked Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemEnglish, False)
        ElseIf OPT_UnitSystem_Metric.Checked Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemSI, True)
        ElseIf OPT_UnitSystem_BothUS.Checked Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemBoth, False)
        ElseIf OPT_UnitSystem_BothMetric.Checked Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemBoth, True)

        End If

        FilterUnits(ParameterData.UnitFilter)

        ' Refreshes the filter buttons, industry boxes and grid text without re-checking the
        ' unit-system button.
        LoadOptionsUnitSystem(False)

    End Sub
    ''' <summary>
    ''' Runs after ResetUnitSystem but before LoadOptionsUnitSystem(False). At that point the grid
    ''' still shows the user's previous units, so each row's text can be read back and kept if the
    ''' unit still fits the new system. Calling it after the grid refresh would read the reset units
    ''' instead.
    ''' </summary>
    Private Sub TryToKeepUserPreferredUnits()
        Dim intfamily As Integer
        Dim strUnit As String
        Dim tmpnewindex As Integer
        Dim i As Integer
        With GRD_PreferredUnits

            For i = 1 To .Rows - 1
                intfamily = .RowData(i)
                ' Only family indices 0 to 44 are processed, the same range AfterEdit accepts.
                If intfamily >= 0 And intfamily <= 44 Then
                    ' Converts the shown display text back to the internal unit name.
                    strUnit = GetRENVEVIAInternalUnit(intfamily, .Cell(CellPropertySettings.flexcpText, i, 1))
                    tmpnewindex = UnitFamily(intfamily).GetCustomIndex(strUnit)
                    ' Index 0 is never kept. Only units found at a positive index whose Status is
                    ' 1 can be restored.
                    If tmpnewindex > 0 Then
                        If UnitFamily(intfamily).UnitType(tmpnewindex).Status = 1 Then
                            'This keeps the Preferred units as the users last selection for unit directive if the result is the same unit
                            'if not looking for a analogous unit for the selected Unit Family
                            If UnitFamily(intfamily).UnitType(tmpnewindex).UnitSystem = ParameterData.UnitSystem Then
                                ' Example: the system changes to metric (2) and the row shows a
                                ' metric unit, so the old choice is kept. A US unit falls through
                                ' and keeps the reset value.
                                ParameterData.PreferredUnits(intfamily) = strUnit
                            ElseIf UnitFamily(intfamily).UnitType(tmpnewindex).UnitSystem = 1 And ParameterData.UnitSystem = 0 And Not ParameterData.SIDefault Then
                                'With both US only look to reset the US units
                                ParameterData.PreferredUnits(intfamily) = strUnit
                            ElseIf UnitFamily(intfamily).UnitType(tmpnewindex).UnitSystem = 2 And ParameterData.UnitSystem = 0 And ParameterData.SIDefault Then
                                'With both Metric only look to reset the Metric units
                                ParameterData.PreferredUnits(intfamily) = strUnit
                            End If

                        End If

                    End If

                End If
            Next i
        End With

    End Sub
    ''' <summary>
    ''' CheckedChanged also fires on the button being unchecked, so only the newly checked one goes
    ''' on. Order: reset defaults (skipped during load), filter the unit types, add the industry
    ''' types, restore the user's units from the grid, then refresh the controls.
    ''' </summary>
    Private Sub OPT_UnitSystem_US_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_US.CheckedChanged
        If Not OPT_UnitSystem_US.Checked Then Exit Sub
        If Not LoadFlag Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemEnglish, False)

            Call UpdateAllLayerParametersOnUnitsysChange()
        End If
        FilterUnits(ParameterData.UnitFilter)

        AddIndustryUnitTypes(ParameterData.UnitIndustries)

        TryToKeepUserPreferredUnits()

        LoadOptionsUnitSystem(False)

    End Sub

    ''' <summary>
    ''' Same sequence as the US handler, resetting to SI with the metric flag set.
    ''' </summary>
    Private Sub OPT_UnitSystem_Metric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_Metric.CheckedChanged
        If Not OPT_UnitSystem_Metric.Checked Then Exit Sub
        If Not LoadFlag Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemSI, True)

            Call UpdateAllLayerParametersOnUnitsysChange()
        End If
        FilterUnits(ParameterData.UnitFilter)

        AddIndustryUnitTypes(ParameterData.UnitIndustries)

        TryToKeepUserPreferredUnits()

        LoadOptionsUnitSystem(False)

    End Sub

    ''' <summary>
    ''' Same sequence, resetting to "both" with the metric flag clear, so US units are the ones
    ''' restored.
    ''' </summary>
    Private Sub OPT_UnitSystem_BothUS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_BothUS.CheckedChanged
        If Not OPT_UnitSystem_BothUS.Checked Then Exit Sub
        If Not LoadFlag Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemBoth, False)

            Call UpdateAllLayerParametersOnUnitsysChange()
        End If
        FilterUnits(ParameterData.UnitFilter)

        AddIndustryUnitTypes(ParameterData.UnitIndustries)

        TryToKeepUserPreferredUnits()

        LoadOptionsUnitSystem(False)

    End Sub

    ''' <summary>
    ''' Same sequence, resetting to "both" with the metric flag set, so metric units are the ones
    ''' restored.
    ''' </summary>
    Private Sub OPT_UnitSystem_BothMetric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_BothMetric.CheckedChanged
        If Not OPT_UnitSystem_BothMetric.Checked Then Exit Sub
        If Not LoadFlag Then
            Call ResetUnitSystem(unitsystemEnum.unitsystemBoth, True)

            Call UpdateAllLayerParametersOnUnitsysChange()
        End If
        FilterUnits(ParameterData.UnitFilter)

        AddIndustryUnitTypes(ParameterData.UnitIndustries)

        TryToKeepUserPreferredUnits()

        LoadOptionsUnitSystem(False)
    End Sub

    ''' <summary>
    ''' The complete list stores the Complete filter, empties the industry list and disables the
    ''' industry frame.
    ''' </summary>
    Private Sub OPT_UnitsComplete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitsAll.CheckedChanged
        If OPT_UnitsAll.Checked = False Then Exit Sub

        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelComplete

        FilterUnits(unitcommonlevelEnum.unitcommonlevelComplete)

        ParameterData.UnitIndustries.Clear()
        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

        FRM_UnitIndustry.Enabled = False

    End Sub
    ''' <summary>
    ''' Common only stores the Common filter, empties the industry list and disables the industry
    ''' frame.
    ''' </summary>
    Private Sub OPT_UnitsCommon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitsCommon.CheckedChanged
        If OPT_UnitsCommon.Checked = False Then Exit Sub

        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelCommon

        FilterUnits(unitcommonlevelEnum.unitcommonlevelCommon)

        ParameterData.UnitIndustries.Clear()
        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

        FRM_UnitIndustry.Enabled = False

    End Sub
    ''' <summary>
    ''' Keeps the current industry list, filters to common units and then adds the listed
    ''' industries' types on top. It enables the frame so the boxes can be changed.
    ''' </summary>
    Private Sub OPT_UnitsCommonPlusIndustry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitsCommonPlusIndustry.CheckedChanged
        If OPT_UnitsCommonPlusIndustry.Checked = False Then Exit Sub

        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelCommon

        FilterUnits(unitcommonlevelEnum.unitcommonlevelCommon)

        AddIndustryUnitTypes(ParameterData.UnitIndustries)

        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

        FRM_UnitIndustry.Enabled = True

    End Sub

    ''' <summary>
    ''' Checking adds code 0 once, guarded by Contains, and adds its unit types. Unchecking removes
    ''' the code and re-runs FilterUnits with the stored filter. The layer update runs only outside
    ''' load.
    ''' </summary>
    Private Sub CHK_UnitsPetroleum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_UnitsPetroleum.CheckedChanged
        If CHK_UnitsPetroleum.Checked Then
            If Not ParameterData.UnitIndustries.Contains(0) Then
                ParameterData.UnitIndustries.Add(0)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(0) Then
                ParameterData.UnitIndustries.Remove(0)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as Petroleum for industry code 1.
    ''' </summary>
    Private Sub CHK_UnitsCivil_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_UnitsCivil.CheckedChanged
        If CHK_UnitsCivil.Checked Then
            If Not ParameterData.UnitIndustries.Contains(1) Then
                ParameterData.UnitIndustries.Add(1)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(1) Then
                ParameterData.UnitIndustries.Remove(1)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as Petroleum for industry code 2.
    ''' </summary>
    Private Sub CHK_UnitsPipeline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_UnitsPipeline.CheckedChanged
        If CHK_UnitsPipeline.Checked Then
            If Not ParameterData.UnitIndustries.Contains(2) Then
                ParameterData.UnitIndustries.Add(2)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(2) Then
                ParameterData.UnitIndustries.Remove(2)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as Petroleum for industry code 3.
    ''' </summary>
    Private Sub CHK_UnitsDucting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_UnitsDucting.CheckedChanged
        If CHK_UnitsDucting.Checked Then
            If Not ParameterData.UnitIndustries.Contains(3) Then
                ParameterData.UnitIndustries.Add(3)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(3) Then
                ParameterData.UnitIndustries.Remove(3)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as Petroleum for industry code 4, whose box is hidden after load.
    ''' </summary>
    Private Sub CHK_UnitsSlurry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_UnitsSlurry.CheckedChanged
        If CHK_UnitsSlurry.Checked Then
            If Not ParameterData.UnitIndustries.Contains(4) Then
                ParameterData.UnitIndustries.Add(4)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(4) Then
                ParameterData.UnitIndustries.Remove(4)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

        If LoadFlag = False Then
            Call UpdateAllLayerParametersOnUnitsysChange()
        End If

    End Sub

    ''' <summary>
    ''' Each wheel notch scrolls five rows. A positive Delta moves toward the top once TopRow is at
    ''' least 1, and a negative Delta moves down while BottomRow is below Rows.
    ''' </summary>
    Private Sub GRD_PreferredUnits_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PreferredUnits.MouseWheel
        With GRD_PreferredUnits
            If (e.Delta > 0) And (.TopRow >= 1) Then
                .TopRow -= 5
            ElseIf (e.Delta < 0) And (.BottomRow < .Rows) Then
                .TopRow += 5
            End If
        End With
    End Sub
End Class
