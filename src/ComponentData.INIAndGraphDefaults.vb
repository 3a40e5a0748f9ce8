' Resets shared module-level settings to fixed defaults. One routine sets the INI-controlled flags
' and numeric options; the other initializes the graph preference record, then sets its palette,
' background, line thicknesses and eleven line colors. Neither routine reads input; each only
' assigns existing state.
Partial Module ComponentData

    Friend Sub LoadINIControlDefaults()
        WorkspacePref.ForceUpdateConnections = 0
        ' File logging is on only when DemoType is 0 and ViewerVersion is False; any other
        ' combination turns it off.
        If DemoType = 0 And ViewerVersion = False Then LogUsersToFile = True Else LogUsersToFile = False
        HideAllAnnotations = False
        IsAFT_LansarelSearch = False
        EnableJalbeliaFeatures = False
        UseOldJalbeliaProps = False
        EnableBrownGarnerelFeatures = False
        ShowBrownGarnerelMenu = False
        UseOldVRDMethods = False
        ShowSolutionsGraph = False
        HideForceSummaryInOutput = False
        WriteOutputForceSetNum = -1
        WriteForceCalcDetails = 0
        DontLPFForcingFunction = False
        ShowPumpSystemCurveExplanation = False
        EnableDalnoliaConstraints = False
        UserMinFlowSplit = -1
        UseStaticPressureAtDeadTee = 0
        ' 10 ^ -8 is evaluated as a Double, giving 1E-08.
        MinSettingForNormalization = 10 ^ -8
        OptDebugControl.CostDebugStartIter = -1
        OptDebugControl.CostDebugEndIter = -1
        CTMINPad = -0.001
        ShowUserLogMessages = False
    End Sub

    Friend Sub LoadGraphPreferenceDefaults()
        ' Initialize runs before the With block, so the values assigned below override whatever it
        ' sets for those members.
        Call GraphPreference.Initialize()
        Dim i As Integer
        With GraphPreference
            .Palette = 5
            .BackgroundColor = Color.White
            ' The loop covers indices 0 through 10 inclusive, which is eleven lines, matching the
            ' eleven colors assigned below.
            For i = 0 To 10
                .GraphLineThickness(i) = 1
            Next
            'These colors are peculiar to components
            .GraphLineColor(0) = Color.Blue
            .GraphLineColor(1) = Color.Red
            .GraphLineColor(2) = Color.LightGreen
            .GraphLineColor(3) = Color.Pink
            .GraphLineColor(4) = Color.Brown
            .GraphLineColor(5) = Color.LightBlue
            .GraphLineColor(6) = Color.Yellow
            .GraphLineColor(7) = Color.Green
            .GraphLineColor(8) = Color.Magenta
            .GraphLineColor(9) = Color.Black
            .GraphLineColor(10) = Color.Aquamarine
        End With

    End Sub

End Module
