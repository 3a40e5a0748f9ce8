' Sets the text of every caption on the startup form in the current language and then realigns the
' fluid pressure and temperature inputs to fit the translated labels. Each caption is looked up
' through LanguageObj.GetLangString, using a language group and an English key. Most keys are in
' the startup-control group, and a few come from the general or system-properties groups. Fixed
' decorations such as leading spaces, brackets, ellipses, arrows and colons are added outside the
' lookup, so the translated entries hold only the words. The method only assigns text and Left
' positions, so running it again with the same language gives the same result.
Imports DevExpress.XtraNavBar

Partial Friend Class StartupControl_Form
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The English string passed with each lookup is the key itself, so any change to a key's
        ''' wording here must be matched by an entry with that exact text in the language data.
        ''' </summary>
        Private Sub UpdateFormForLanguage()
            Dim wMaxLabel As Single

            ' Only the three panel banners are passed through CommonStrings.ToUpperAFT, while
            ' every other caption keeps the casing returned by the lookup.
            PNL_OpenModelBanner.Caption = CommonStrings.ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Open A Model"))
            ' The two leading spaces indent the section header labels and are kept out of the
            ' translated string.
            LBL_MyFilesHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "My Files")
            LBL_OtherFilesHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Other Files")
            ' The ellipsis is appended after the lookup, so the language entry is "Browse to a
            ' File" without the dots.
            BTN_BrowseToFile.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Browse to a File") & "..."
            BTN_ShowExamples.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Browse to Examples") & "..."

            PNL_FastTrackBanner.Caption = CommonStrings.ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Start a New Model"))

            LBL_ModulesHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Activate Modules (license needed)")
            CHK_XTS.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "XTS (Time Simulation)")
            CHK_GSC.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "GSC (Goal Seek & Control)")
            ' Windows Forms treats a single ampersand in control text as a mnemonic marker and
            ' hides it. Doubling it makes the ampersand display, so "Goal Seek & Control" becomes
            ' "Goal Seek && Control" in Text and shows as "Goal Seek & Control". This runs after
            ' the lookup, so it also covers an ampersand in a translation.
            CHK_GSC.Text = CHK_GSC.Text.Replace("&", "&&")
            CHK_SSL.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "SSL (Settling Slurries)")
            CHK_PFA.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "PFA (Pulsation Frequency Analysis)")
            CHK_APS.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "APS (Automated Pipeline Sizing)")
            CHK_ANS.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "ANS (Automated Network Sizing)")
            ' The same "No license available" key is looked up separately for each of the six
            ' module labels and wrapped in square brackets.
            LBL_XTS.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
            LBL_GSC.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
            LBL_SSL.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
            LBL_PFA.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
            LBL_APS.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
            LBL_ANS.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"

            LBL_WorkingFluidHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Select Working Fluid")
            OPT_NoFluid.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "I Will Select Fluid Later")
            ' The key is built at run time from AFTAppName and literal double quotes, so the
            ' language data needs an entry for that composed string, quotes included.
            OPT_Water.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Use " & AFTAppName & " Standard ""Air""")
            OPT_RecentFluid.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Select A Recently Used Fluid")
            ' The two labels draw from different groups, with pressure coming from the general
            ' group and temperature from the system-properties group.
            LBL_FluidPressure.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pressure") & ":"
            LBL_FluidTemperature.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Temperature") & ":"
            CHK_HeatTransfer.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Model Heat Transfer")

            ' The widths are read only after both labels have received their translated text, so
            ' this block must stay below the text assignments or it would lay out against the
            ' previous captions. Math.Max of the two Integer widths is widened to Single here and
            ' truncated back by CInt on the next line.
            wMaxLabel = System.Math.Max(LBL_FluidPressure.Width, LBL_FluidTemperature.Width)
            ' Worked example: with the pressure label at Left 10 and label widths of 60 and 85,
            ' the text box goes to 10 + 85 + 4 = 99, leaving a 4-pixel gap after the wider label.
            TXT_Pressure.Left = CInt(LBL_FluidPressure.Left + wMaxLabel + 4)
            ' Continuing the example, a 50-pixel-wide pressure box puts the units combo at 99 + 50
            ' + 4 = 153.
            CMB_PressureUnits.Left = TXT_Pressure.Left + TXT_Pressure.Width + 4
            ' The temperature row copies the pressure row's positions rather than computing its
            ' own, so both rows stay in columns aligned to the wider label.
            TXT_Temperature.Left = TXT_Pressure.Left
            CMB_TemperatureUnits.Left = CMB_PressureUnits.Left

            ' The header label is indented with spaces, while the banner below uses the same key
            ' converted to upper case.
            LBL_ModelingPrefHeader.Text = "  " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Modeling Preferences")
            BTN_BuildModel.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Start Building Model")

            PNL_ModelingPrefPanelBanner.Caption = CommonStrings.ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Modeling Preferences"))

            ' These radio captions fill the unit-system frame, and the filter frame below uses its
            ' own set of keys.
            FRM_UnitSystem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Unit System")
            OPT_UnitSystem_US.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "US Only")
            OPT_UnitSystem_Metric.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Metric Only")
            OPT_UnitSystem_BothUS.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with US Defaults")
            OPT_UnitSystem_BothMetric.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with Metric Defaults")
            CHK_UpdateOutputControl.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Update Output Control with Preferred Units")

            FRM_UnitSystem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Unit System")
            OPT_UnitSystem_US.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "US Only")
            OPT_UnitSystem_BothUS.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with US Defaults")
            OPT_UnitSystem_Metric.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Metric Only")
            OPT_UnitSystem_BothMetric.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Both with Metric Defaults")

            FRM_UnitFilter.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter")
            OPT_UnitsAll.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "All Units")
            OPT_UnitsCommon.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Common Only")
            ' The industry check boxes that follow hold only industry names, and the "Common Plus
            ' Selected Industries" option supplies the surrounding wording.
            OPT_UnitsCommonPlusIndustry.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Common Plus Selected Industries")
            CHK_UnitsPetroleum.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Petroleum")
            CHK_UnitsPipeline.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Pipeline")
            CHK_UnitsCivil.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Civil")
            CHK_UnitsDucting.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Ducting")
            CHK_UnitsSlurry.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Slurry")
            CHK_UnitCompressedAir.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Compressed Air")
            CHK_UpdateOutputControl.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Update Output Control with Unit Selection")
            ' The caret markers on both sides are fixed decoration and are not part of the
            ' translated entry.
            BTN_ShowSampleUnit.Text = "^^ " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show Sample Units") & " ^^"

            ' This is a single long key, so a translation must match this full sentence, trailing
            ' colon included.
            LBL_OutputLanguage.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Language for the Menus, Workspace Layers, Output, Graph Results, and Startup Window:")

            FRM_PipeDrawingMode.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Pipe Drawing Mode")
            OPT_DrawMode2D.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "2D Freeform")
            OPT_DrawModeIsometric.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Isometric")
            CHK_ShowGrid.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show Grid")

            LBL_DefaultMaterial.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Select the Default Pipe Material")
            LBL_PipeMatNote.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Note: The pipe materials can be selected using the Library Manager")

            ' This caption is assigned through the AFTText property of FRM_EnableNFPA rather than
            ' through Text.
            FRM_EnableNFPA.AFTText = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Enable NFPA")

            FRM_Configuration.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Configuration")
            OPT_QuickEasy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Quick and Easy")
            OPT_Exhaustive.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Exhaustive")
            FRM_InitialValues.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Initial Values")
            ' The two initial-value labels get their colon appended outside the lookup, the same
            ' way as the fluid labels above.
            LBL_HWValue.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Hazen Williams Value") & ":"
            LBL_AbmientPressure.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Ambient Pressure") & ":"
            LBL_SettingsAppConfig.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Note: For complete preferences, select User Options from the Tools menu")

            BTN_RememberPreferences.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Remember My Preferences and Hide")
            BTN_Discard.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Discard and Hide")

            ' The footer check box and buttons are translated here along with the panels, so they
            ' follow the same language switch.
            CHK_DontShowAgain.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Don't Show This Startup Window Again")
            BTN_GoToWorkspace.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Just Go To The Workspace")
            LBL_StudentVersion.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NOT FOR COMMERCIAL USE")

            ' The " >>" suffix is added after the lookup, so the language entry is only "Modify".
            BTN_Modify.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Modify") & " >>"
            ' These captions belong to the DevExpress NavBar items, which is why the module
            ' imports DevExpress.XtraNavBar. The units caption comes from the general group, and
            ' the other four come from the startup-control group.
            NavBarUnits.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Units")
            NavBarLanguage.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Language")
            NavBarWorkspace.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "2D or Isometric Workspace")
            NavBarPipeMaterial.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Pipe Material")
            NavBarNFPA.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA Settings")

        End Sub


End Class
