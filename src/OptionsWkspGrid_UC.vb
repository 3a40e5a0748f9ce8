Option Strict Off
Option Explicit On

Public Class OptionsWkspGrid_UC

    Private LoadFlag As Boolean

	
    Private Sub OptionsWkspGrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        CommonControls.SetFonts(Me)

		LoadFlag = True

        If GlobalDeclarations.ComplexityLevel >= 100 Then 'this is the new interface with more complexity, and able to design pipes, etc.
            ' and so the m_wksp_pref.PipeDrawMode MUST be maually set to Line drawing
            ComponentData.WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Line
            FRM_PipeDrawingMode.Visible = False
            ' Hidden frame's height is closed up by moving every lower control up by the gap
            ' between the two frame tops. With the designer layout that is 118 - 20 = 98 px.
            Dim av_MoveDistance As Integer = FRM_GridSize.Top - FRM_PipeDrawingMode.Top
            FRM_GridSize.Top = FRM_GridSize.Top - av_MoveDistance
            CHK_ShowGrid.Top = CHK_ShowGrid.Top - av_MoveDistance
            FRM_ShowGrid.Top = FRM_ShowGrid.Top - av_MoveDistance
            CHK_SnapToGrid.Top = CHK_SnapToGrid.Top - av_MoveDistance

        End If

        With CMB_GridStyle

            .BindStart()
            ' The second argument is the value stored in GridLineStyle, not the list position.
            .RENVEVIAListAdd("Solid", 0)
            .RENVEVIAListAdd("Dash", 1)
            .RENVEVIAListAdd("Dot", 2)
            .RENVEVIAListAdd("Dash-Dot", 3)
            .RENVEVIAListAdd("Dash-Dot-Dot", 4)
            .BindEnd()

		End With

        ' Runs after the combo is filled, because RENVEVIAListGetIndex looks up the style values
        ' added above.
        LoadWorkspaceGridOptions()

		LoadFlag = False

	End Sub

    Private Sub ReloadDefaultGridSettings()

        With ComponentData.WorkspacePref
            ' -1 is VB True.
            .SnapToGrid = -1 'defaults to true when first creating workspace
            .GridSizeIndex = 2
            .GridLineStyle = -1
            .ShowGrid = False
        End With

    End Sub

    Private Sub CHK_ShowGrid_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CHK_ShowGrid.CheckedChanged

        ' An indeterminate state leaves the style frame as it is.
        Select Case CHK_ShowGrid.CheckState
            Case System.Windows.Forms.CheckState.Checked
                CommonControls.EnableControlsInContainer(UserOptions_Form, FRM_ShowGrid, True, False, True)
            Case System.Windows.Forms.CheckState.Unchecked
                CommonControls.EnableControlsInContainer(UserOptions_Form, FRM_ShowGrid, False, False, True)
        End Select

    End Sub

    Private Sub LoadWorkspaceGridOptions()

        ' These options were setup when the UserControl was created per the last used
        ' values in the registry.
        With ComponentData.WorkspacePref

            ' if these are not setup yet, version older than RENVEVIA Arrow 4 where these
            ' keys had not yet been used (see ReadRegSettings() in RENVEVIA.frm for more details)
            If (.GridSizeIndex = 0) Then
                ' 0 means the size was never saved. Valid sizes are 1 to 3, matching the grid
                ' buttons' Tag values.
                .GridSizeIndex = 2
                .ShowGrid = False
                .SnapToGrid = 0
            End If

            Select Case ComponentData.WorkspacePref.PipeDrawMode
                Case ComponentData.PipeDrawModeEnum.Line
                    OPT_DrawMode2DFree.Checked = True
                Case ComponentData.PipeDrawModeEnum.Orthogonal
                    OPT_DrawMode2DOrtho.Checked = True
                Case ComponentData.PipeDrawModeEnum.Isometric
                    OPT_DrawModeIsometric.Checked = True
                    CHK_SnapToGrid.Checked = True
                    CHK_SnapToGrid.Enabled = False  'must snap to grid to draw pipes in iso mode

            End Select


            ' An out-of-range index only changes what is shown. The stored preference keeps its
            ' value.
            Select Case .GridSizeIndex
                Case 1 : OPT_Grid_Fine.Checked = True
                Case 2 : OPT_Grid_Medium.Checked = True
                Case 3 : OPT_Grid_Coarse.Checked = True
                    'just in case bad or no settings exist in registry
                Case Else : OPT_Grid_Medium.Checked = True
            End Select

            ' Note: this use to be an option button with 2 options (on/off)
            ' Then the old VB.frm tab was removed for a VB6 API property sheet that used
            ' a checkbox for this control.

            If .ShowGrid Then
                CHK_ShowGrid.CheckState = System.Windows.Forms.CheckState.Checked
                ' only enable linestyle if showing grid, store return (tag) value
                CMB_GridStyle.SelectedIndex = CMB_GridStyle.RENVEVIAListGetIndex(.GridLineStyle)
            Else
                ' if not showing grid, still set the linestyle to the default
                CMB_GridStyle.SelectedIndex = CMB_GridStyle.RENVEVIAListGetIndex(0)
                CHK_ShowGrid.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' SnapToGrid holds -1 or 0 (VB True/False), so Or works as a logical test here.
            ' Isometric mode always shows snap as checked, whatever is stored.
            If (.SnapToGrid Or (ComponentData.WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Isometric)) Then
                CHK_SnapToGrid.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_SnapToGrid.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

        End With

    End Sub


    ''''This is no longer needed since the manual settings are hidden in the new interface
    ''''keep it in though in case it is needed again in the future
    Private Sub OPT_GridStyle2D_CheckedChanged(sender As Object, e As System.EventArgs) Handles OPT_DrawMode2DFree.CheckedChanged

        If OPT_DrawMode2DFree.Checked Then

            ' This re-enables snap but leaves it checked from isometric mode.
            CHK_SnapToGrid.Enabled = True

        End If
    End Sub
    Private Sub OPT_DrawMode2DOrtho_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DrawMode2DOrtho.CheckedChanged

        If OPT_DrawMode2DOrtho.Checked Then
            CHK_SnapToGrid.Enabled = True
        End If

    End Sub
    Private Sub OPT_GridStyleIso_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DrawModeIsometric.CheckedChanged

        If OPT_DrawModeIsometric.Checked Then
            CHK_SnapToGrid.Checked = True
            CHK_SnapToGrid.Enabled = False
        End If

    End Sub


End Class
