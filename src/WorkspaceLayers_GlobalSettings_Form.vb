''' <summary>
''' A settings form that edits the shared GlobalLayerSettings object in place and pushes each change
''' to the workspace as soon as it is made. On load, and after loading user prefs or resetting to
''' defaults, the Load_ routines fill the controls from GlobalLayerSettings while LoadFlag is set.
''' Each font button, the digits box, the text option checklist and the two color labels write one
''' setting and then call the workspace refresh routines. The menu items either copy between
''' GlobalLayerSettings and GlobalLayerPrefs or replace the settings with a new instance, then
''' reload the controls and refresh every part of the workspace. Opening the form or reloading
''' settings moves a saved model into the modelNotSavedDoNotEraseOutput state.
''' </summary>
Public Class WorkspaceLayers_GlobalSettings_Form
    ''' <summary>
    ''' Set while controls are being filled from the settings; only the digits handler reads it, so
    ''' assigning CMB_Digits.Text during a load does not write back or trigger a workspace refresh.
    ''' </summary>
    Dim LoadFlag As Boolean = False
    ''' <summary>
    ''' One controller is shared by the hover and leave handlers, so at most one hint from this form
    ''' is on screen at a time.
    ''' </summary>
    Private TTController As New DevExpress.Utils.ToolTipController

    Private Sub WorkspaceLayers_GlobalSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LoadFlag = True

        Load_Digit_Box()
        Load_TextOptions()
        ' The menu caption is built at run time from AppName.
        MNU_RENVEVIADefaults.Text = "Reset to " & AppName & " Defaults"

        Load_Fonts()
        Load_Colors()

        CommonControls.SetFonts(Me)

        LoadFlag = False

        ' Only the modelIsSaved state is changed; any other save state is left as it was.
        If ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

    End Sub

    Private Sub Load_Digit_Box()
        Dim i As Integer

        CMB_Digits.BindStart()
        ' Lists the digit counts 1 through 8; the second argument is 1 for every entry.
        For i = 1 To 8
            CMB_Digits.RENVEVIAListAdd(ToSTR(i), 1)
        Next
        CMB_Digits.BindEnd()
        ' Selects the current setting after binding; because LoadFlag is set, the
        ' SelectedIndexChanged this may raise returns at once.
        CMB_Digits.Text = GlobalLayerSettings.NumDigits

    End Sub

    Private Sub Load_TextOptions()

        ' In EXE_Mode, errors while filling the list are skipped and filling goes on; otherwise
        ' they are raised.
        If EXE_Mode Then On Error Resume Next

        With LST_TextOptions
            .BindStart()
            .RENVEVIAListAdd("Show Analysis Title", WorkspaceLayers_GlobalSettings.textoptEnum.textoptTitle)
            .RENVEVIAListAdd("Show Input Filename", WorkspaceLayers_GlobalSettings.textoptEnum.textoptFileName)

            Dim AppNum As String = ""
            ' Because some options are added only under conditions, a list index does not match an
            ' enum value, so every lookup uses the item's Value rather than its position.
            If GetAppNumber(AppNum) <> 18 Then .RENVEVIAListAdd("Show Scenario Name", WorkspaceLayers_GlobalSettings.textoptEnum.textoptScenarioName) 'DHM Does not have scenarios

            .RENVEVIAListAdd("Show Units in Legend", WorkspaceLayers_GlobalSettings.textoptEnum.textoptLegendUnits)
            ' The time option appears only for a transient XTS analysis with XTSEnabled set; both
            ' parts are evaluated, since And does not short-circuit.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And XTSEnabled Then .RENVEVIAListAdd("Show Time for Displayed Results", WorkspaceLayers_GlobalSettings.textoptEnum.textoptXTSTime)

            .BindEnd()

        End With

        ' Sets each check box from the TextOptions entry keyed by that item's enum Value.
        For idx As Integer = 0 To LST_TextOptions.RENVEVIAList.Count - 1
            LST_TextOptions.SetItemChecked(idx, GlobalLayerSettings.TextOptions(CType(LST_TextOptions.RENVEVIAList(idx).Value, WorkspaceLayers_GlobalSettings.textoptEnum)))
        Next

    End Sub

    Private Sub Load_Fonts()
        LBL_Font_Data.Text = GetFontString(GlobalLayerSettings.LabelFont)
        LBL_Font_Title.Text = GetFontString(GlobalLayerSettings.TitleFont)
        LBL_Font_Legend.Text = GetFontString(GlobalLayerSettings.LegendFont)
        LBL_Font_GrTitle.Text = GetFontString(GlobalLayerSettings.GraphTitleFont)
        LBL_Font_GrAxes.Text = GetFontString(GlobalLayerSettings.GraphAxesFont)
    End Sub
    Private Sub Load_Colors()
        LBL_ViolationColor.BackColor = GlobalLayerSettings.ViolationColor
        ' Label3 is the swatch for AppliedColor and opens its color picker when clicked.
        Label3.BackColor = GlobalLayerSettings.AppliedColor
    End Sub

    Private Sub BTN_Fonts_Data_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_Data.Click

        Dim bCancel As Boolean

        FontSelectDialogGeneral(GlobalLayerSettings.LabelFont, bCancel)

        ' The label is updated only when the dialog was not cancelled, but the text parameters
        ' below are reapplied in either case.
        If bCancel = False Then
            LBL_Font_Data.Text = GetFontString(GlobalLayerSettings.LabelFont)
        End If

        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1) 'apply the text layer settings to the workspace

    End Sub

    Private Sub BTN_Fonts_Legend_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_Legend.Click

        Dim bCancel As Boolean

        FontSelectDialogGeneral(GlobalLayerSettings.LegendFont, bCancel)

        If bCancel = False Then
            LBL_Font_Legend.Text = GetFontString(GlobalLayerSettings.LegendFont)
        End If

        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1) 'apply the text layer settings to the workspace
        ' Only the legend font also rebuilds the color map legend for the current color map layer
        ' and invalidates the diagram so that it repaints.
        LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
        FORMWorkspace.DiagramWS.Invalidate()

    End Sub

    Private Sub BTN_Fonts_Title_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_Title.Click

        Dim bCancel As Boolean

        FontSelectDialogGeneral(GlobalLayerSettings.TitleFont, bCancel)

        If bCancel = False Then
            LBL_Font_Title.Text = GetFontString(GlobalLayerSettings.TitleFont)
        End If

        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1) 'apply the text layer settings to the workspace

    End Sub

    Private Sub BTN_Fonts_GraphTitle_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_GrTitle.Click

        Dim bCancel As Boolean

        FontSelectDialogGeneral(GlobalLayerSettings.GraphTitleFont, bCancel)

        If bCancel = False Then
            LBL_Font_GrTitle.Text = GetFontString(GlobalLayerSettings.GraphTitleFont)
        End If

        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1) 'apply the text layer settings to the workspace

    End Sub

    Private Sub BTN_Fonts_GraphAxes_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_GrAxes.Click

        Dim bCancel As Boolean

        FontSelectDialogGeneral(GlobalLayerSettings.GraphAxesFont, bCancel)

        If bCancel = False Then
            LBL_Font_GrAxes.Text = GetFontString(GlobalLayerSettings.GraphAxesFont)
        End If

        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1) 'apply the text layer settings to the workspace

    End Sub

    Private Sub CMB_Digits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_Digits.SelectedIndexChanged
        If LoadFlag = True Then Exit Sub
        ' The combo text is assigned straight to NumDigits, so any conversion is left to the
        ' language.
        GlobalLayerSettings.NumDigits = CMB_Digits.Text
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1) 'apply the text layer settings to the workspace
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ' Every change has already been applied, so OK only closes; nothing here restores earlier
        ' values.
        Me.Close()
    End Sub

    Private Sub LST_TextOptions_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_TextOptions.ItemCheck

        ' Within ItemCheck the item's checked state has not yet changed, so the new state is read
        ' from e.NewValue.
        GlobalLayerSettings.TextOptions(CType(LST_TextOptions.RENVEVIAList(e.Index).Value, WorkspaceLayers_GlobalSettings.textoptEnum)) = (e.NewValue = CheckState.Checked)

        Call LayerRefreshTitleLegend()

        ' Only a change to the legend units option needs every layer reapplied; the other options
        ' are covered by refreshing the title and legend.
        If CType(LST_TextOptions.RENVEVIAList(e.Index).Value, WorkspaceLayers_GlobalSettings.textoptEnum) = WorkspaceLayers_GlobalSettings.textoptEnum.textoptLegendUnits Then
            Call ApplyCurrentLayersToWorkspace() 'refresh LL for show units change
        End If

    End Sub

    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)

        ' Puts the hint in screen coordinates, 10 pixels right of the cursor and 30 pixels above
        ' it.
        Dim Position As System.Drawing.Point = System.Windows.Forms.Cursor.Position
        Position.X = Position.X + 10
        Position.Y = Position.Y - 30
        Dim Args As DevExpress.Utils.ToolTipControllerShowEventArgs
        Args = New DevExpress.Utils.ToolTipControllerShowEventArgs
        Args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        Args.Title = Title
        Args.ToolTip = Tip
        Args.ImageOptions.Image = Image
        Args.ShowBeak = True
        ' With AutoHide off, the hint stays until the pointer leaves the picture or enters the
        ' form surface.
        Args.AutoHide = False

        TTController.ShowHint(Args, Position)

    End Sub

    Private Sub PICgridinfo_MouseLeave(sender As Object, e As EventArgs) Handles PIC_GridInfo.MouseLeave
        TTController.HideHint()
    End Sub

    Private Sub PIC_GridInfo_MouseHover(sender As Object, e As EventArgs) Handles PIC_GridInfo.MouseHover
        Call ShowTooltip("Minimum Number of Digits", "Display Text or Color Map values will be formatted to have at least this many digits." & vbCrLf & vbCrLf & "Also determines precision of Color Map generation.", Nothing)
    End Sub

    Private Sub WorkspaceLayers_ColorMap_Form_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        TTController.HideHint()
    End Sub

    Private Sub MNU_SaveUserPrefs_ItemClick(sender As Object, e As EventArgs) Handles MNU_SaveUserPrefs.Click
        'set as user defaults
        GlobalLayerPrefs.CopyMeFrom(GlobalLayerSettings)
        ' The prefs are copied first so the INI file receives the current settings.
        Call Write_INI_GlobalLayerPrefs()

    End Sub

    Private Sub MNU_LoadUserPrefs_ItemClick(sender As Object, e As EventArgs) Handles MNU_LoadUserPrefs.Click

        'reload global prefs
        GlobalLayerSettings.CopyMeFrom(GlobalLayerPrefs)

        ' This is the same guarded reload as on form load, without SetFonts and without resetting
        ' the caption.
        LoadFlag = True
        Load_Digit_Box()
        Load_TextOptions()
        Load_Fonts()
        Load_Colors()
        LoadFlag = False

        If ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        'refresh workspace
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
        ' Refreshes in order: text parameters, then title and legend, then the color map legend,
        ' then all layers.
        LayerRefreshTitleLegend()
        LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
        ApplyCurrentLayersToWorkspace()

    End Sub
    Private Sub MNU_RENVEVIADefaults_ItemClick(Sender As Object, e As EventArgs) Handles MNU_RENVEVIADefaults.Click

        ' The defaults come from the constructor; unlike loading user prefs, which copies into the
        ' existing object, this assigns a new one.
        GlobalLayerSettings = New WorkspaceLayers_GlobalSettings

        LoadFlag = True
        Load_Digit_Box()
        Load_TextOptions()
        Load_Fonts()
        Load_Colors()
        LoadFlag = False

        If ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        'refresh workspace
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
        LayerRefreshTitleLegend()
        LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
        ApplyCurrentLayersToWorkspace()

    End Sub

    Private Sub BTN_Defaults2_Click(sender As Object, e As EventArgs) Handles BTN_Defaults.Click
        ' Drops the menu just below the button, with its top edge at the button's height relative
        ' to the button.
        MNU_Defaults.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub LBL_ViolationColor_Click(sender As Object, e As EventArgs) Handles LBL_ViolationColor.Click
        Dim ColorDialog As New System.Windows.Forms.ColorDialog

        ' The picker opens on the current color; Cancel leaves the setting untouched, and any
        ' other result stores the color, recolors the swatch and reapplies the layers.
        ColorDialog.Color = GlobalLayerSettings.ViolationColor
        ColorDialog.FullOpen = True

        Dim Result As DialogResult = ColorDialog.ShowDialog
        If Result = DialogResult.Cancel Then
            Exit Sub
        End If

        GlobalLayerSettings.ViolationColor = ColorDialog.Color
        LBL_ViolationColor.BackColor = ColorDialog.Color
        ApplyCurrentLayersToWorkspace()

    End Sub

    Private Sub Label3_Click_1(sender As Object, e As EventArgs) Handles Label3.Click
        Dim ColorDialog As New System.Windows.Forms.ColorDialog

        ' Works the same way as the violation color picker, but for AppliedColor.
        ColorDialog.Color = GlobalLayerSettings.AppliedColor
        ColorDialog.FullOpen = True

        Dim Result As DialogResult = ColorDialog.ShowDialog
        If Result = DialogResult.Cancel Then
            Exit Sub
        End If

        GlobalLayerSettings.AppliedColor = ColorDialog.Color
        Label3.BackColor = ColorDialog.Color
        ApplyCurrentLayersToWorkspace()

    End Sub

End Class
