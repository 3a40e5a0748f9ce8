' Drives the solids inputs on the curve-fit form and its grid context menu. Toggling the mesh-data
' check box enables or disables the mesh frame, D50, D85 and D100 fields according to the selected
' mesh type, then refreshes D50 and D85 from the grid. The edit-grid menu handler reads
' CurrentEditGrid to send paste, copy, clear, import and maximum-point changes to one of four
' grids. It then moves that grid's selection back to its first data cell.
#Region " Imports "
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraSpreadsheet.Model
Imports C1.Win.C1Ribbon
#End Region ' Imports

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Solids"

#Region " Handles "

    Private Sub CHK_UseMeshData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UseMeshData.CheckedChanged
        ' Checked turns the mesh grid on as the source of the diameters. Unchecked returns D50 and
        ' D85 to typed input and turns off the mesh grid and type list.
        If CHK_UseMeshData.CheckState = CheckState.Checked Then ' Checked
            ' The mesh frame's controls are enabled as a group first. The branches below then set
            ' the diameter labels and text boxes for the chosen mesh type.
            EnableControlsInContainer(Me, FRM_MeshData, True, False, False)
            ' The Tyler and US types share one layout. Each index is looked up from its enum value
            ' with RENVEVIAListGetIndex, not a fixed number, so list order can change without
            ' breaking the match.
            If CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(Enums.FlowProgram_Enum.MeshScreenSize_Enum.Tyler) Or CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(Enums.FlowProgram_Enum.MeshScreenSize_Enum.US) Then
                LBL_D50.Enabled = True
                LBL_D85.Enabled = True
                LBL_MaxParticleDiameter.Enabled = True
                EnableTextBox(TXT_D50, False, False, False)
                EnableTextBox(TXT_D85, False, False, False)
                EnableTextBox(TXT_D100, True, False, False)
                EnableTextBox(TXT_D100, False, False, False)
                CMB_D50_Units.Enabled = True
            ElseIf CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(Enums.FlowProgram_Enum.MeshScreenSize_Enum.Predefined_Tyler) Then
                LBL_D50.Enabled = False
                LBL_D85.Enabled = False
                LBL_MaxParticleDiameter.Enabled = False
                EnableTextBox(TXT_D50, True, False, False)
                EnableTextBox(TXT_D50, False, True, True)
                EnableTextBox(TXT_D85, True, False, False)
                EnableTextBox(TXT_D85, False, True, True)
                EnableTextBox(TXT_D100, True, False, False)
                EnableTextBox(TXT_D100, False, True, True)
            End If
            ' With no type selected, neither branch above has run. The list then falls back to US
            ' before the diameters are refreshed.
            If CMB_MeshDataType.SelectedIndex = -1 Then
                CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(Enums.FlowProgram_Enum.MeshScreenSize_Enum.US)
            End If
            ' This recalculation runs only on the checked path, after the controls and mesh type
            ' are set. That way D50 and D85 reflect the grid contents.
            Me.UpdateD50D85FromGrid()
        Else ' Unchecked
            ' The labels stay enabled here because D50 and D85 are still typed in by hand. The
            ' D100 box and its label are disabled.
            LBL_D50.Enabled = True
            LBL_D85.Enabled = True
            EnableGrid(GRD_MeshData, False, True)
            CMB_MeshDataType.Enabled = False
            CMB_D50_Units.Enabled = True
            EnableTextBox(TXT_D50, True, False, False)
            EnableTextBox(TXT_D85, True, False, False)
            LBL_MaxParticleDiameter.Enabled = False
            TXT_D100.Enabled = False
            EnableTextBox(TXT_D100, False, True, True)
        End If
    End Sub

    Private Sub CMB_SolidTemperatureUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_SolidTemperatureUnits.SelectedIndexChanged
    End Sub

    Private Sub BTN_SlurryCalcM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SlurryCalcM.Click
    End Sub

#End Region ' Handles

#End Region 'Solids

#Region "Edit Grid Menu"

    Private Sub mEditGrid_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        ' The form shows a wait cursor for the whole handler. It is set back to the default at the
        ' end.
        Me.Cursor = Cursors.WaitCursor

        ' Hide the Context Menu
        Me.mEditGrid.Hide()

        ' See which item was clicked
        Select Case e.ClickedItem.Name
            Case Me.mPaste.Name
                ' Each action here and below falls back to GRD_Data for any CurrentEditGrid value
                ' that is not one of the three named grids.
                Select Case Me.CurrentEditGrid
                    Case EditGridEnum.editgridPressDensity
                        PasteFromClipboard(Me.GRD_PressDensity)
                    Case EditGridEnum.editgridPressEnthalpy
                        PasteFromClipboard(Me.GRD_PressEnthalpy)
                    Case EditGridEnum.editgridMeshData
                        PasteFromClipboard(Me.GRD_MeshData)
                    Case Else
                        PasteFromClipboard(Me.GRD_Data)
                End Select
            Case Me.mClear.Name
                ' The flag stays raised only while the raw data is cleared and the curve fit is
                ' run again. It drops right after, so the next curve-fit run is unaffected.
                Me.DoNotClearCurveFitComponents = True ' Bug 2153
                ClearRawData(Me.CurrentEditGrid)
                BTN_PerformCurveFit_Click(Nothing, Nothing)
                Me.DoNotClearCurveFitComponents = False
            Case Me.mImport.Name
                ' The displayed cursor goes back to the default before ImportFile runs. The form's
                ' own Cursor keeps the wait cursor until the handler ends.
                Cursor.Current = Cursors.Default
                ' Import is allowed for the main data grid, or for the mesh grid unless the mesh
                ' type list is at index 1. Every other case leads to one of the two refusal
                ' messages below.
                If Me.CurrentEditGrid = EditGridEnum.editgridData Or (Me.CurrentEditGrid = EditGridEnum.editgridMeshData And Not Me.CMB_MeshDataType.SelectedIndex = 1) Then
                    ImportFile()
                Else
                    If Me.CurrentEditGrid = EditGridEnum.editgridMeshData Then
                        ShowMessage("Cannot import to the grid when Pre-defined Tyler Mesh is selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    Else
                        ShowMessage("Cannot import to this grid.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    End If
                End If
            Case Me.mCopy.Name
                Select Case Me.CurrentEditGrid
                    Case EditGridEnum.editgridPressDensity
                        CopyGridData(Me.GRD_PressDensity)
                    Case EditGridEnum.editgridPressEnthalpy
                        CopyGridData(Me.GRD_PressEnthalpy)
                    Case EditGridEnum.editgridMeshData
                        CopyGridData(Me.GRD_MeshData)
                    Case Else
                        CopyGridData(Me.GRD_Data)
                End Select
            Case Me.mChangeMaxDataPoints.Name
                Select Case Me.CurrentEditGrid
                    Case EditGridEnum.editgridPressDensity
                        ComponentData.ChangeMaxAllowedDataPoints(Me.GRD_PressDensity, Me)
                    Case EditGridEnum.editgridPressEnthalpy
                        ComponentData.ChangeMaxAllowedDataPoints(Me.GRD_PressEnthalpy, Me)
                    Case EditGridEnum.editgridMeshData
                        ComponentData.ChangeMaxAllowedDataPoints(Me.GRD_MeshData, Me)
                    Case Else
                        ComponentData.ChangeMaxAllowedDataPoints(Me.GRD_Data, Me)
                End Select
        End Select

        ' This runs after every menu item, even one that matches no case above. For the three
        ' named grids it selects cell (1, 1) and reapplies their fixed headers. For the main grid
        ' it skips header rows: an offset of 2 selects row 3.
        Select Case Me.CurrentEditGrid
            Case EditGridEnum.editgridPressDensity
                Me.GRD_PressDensity.Select(1, 1)
                SetConstantGridHeaders()
            Case EditGridEnum.editgridPressEnthalpy
                Me.GRD_PressEnthalpy.Select(1, 1)
                SetConstantGridHeaders()
            Case EditGridEnum.editgridMeshData
                Me.GRD_MeshData.Select(1, 1)
                SetConstantGridHeaders()
            Case Else
                Me.GRD_Data.Select(Me.FirstDataRowOffset + 1, 1)
        End Select

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
