' Shows, hides, enables, disables and regroups the application's menu and toolbar items for the
' primary window passed in, using the shared FORMMenus, FORMMDI and FORMMDIControls instances and
' global flags such as PFAEnabled, XTSEnabled, ViewerVersion and ComplexityLevel. The work runs in
' a fixed order. First a visibility pass asks CheckToolVisible for a level on every menu link.
' Then an enable pass asks CheckToolEnable, after which each window gets its own SetToolBeginGroup
' calls. Finally the state of items that depend on the current selection is set, and the language
' and menu text update runs last. Later steps overwrite earlier ones, so the order in which an
' item is touched decides its final state.
Imports DevExpress.XtraBars

Partial Module PrimaryWindowTools

    Public Sub ChangeMenus(ByVal PrimaryWindow As Integer)

        ' Every zoom check is cleared first. Only the workspace and visual report branches of the
        ' Select Case further down call a zoom-menu updater, so in the other windows all six zoom
        ' items stay unchecked.
        FORMMenus.tb_View_Zoom25.Checked = False
        FORMMenus.tb_View_Zoom50.Checked = False
        FORMMenus.tb_View_Zoom75.Checked = False
        FORMMenus.tb_View_ZoomCustom.Checked = False
        FORMMenus.tb_View_ZoomFit.Checked = False
        FORMMenus.tb_View_ZoomNormal.Checked = False

        ' These settings are applied again on every call, so the Run item always starts a new
        ' group and shows both caption and glyph, whichever window is active.
        FORMMenus.tb_Common_Run.Delimiter = True
        FORMMenus.tb_Common_Run.PaintStyle = BarItemPaintStyle.CaptionGlyph

        FORMMenus.tb_Analysis_Steady.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True

        ' Caption, Text and UserData are set to the same literal, so after each call the three
        ' values of this item are equal.
        FORMMenus.tb_Common_SystemProperties.Caption = "Fluid"
        FORMMenus.tb_Common_SystemProperties.Text = "Fluid"
        FORMMenus.tb_Common_SystemProperties.UserData = "Fluid"

        ' PFAEnabled is read on every call, so changing the flag takes effect the next time this
        ' method runs.
        If PFAEnabled = True Then
            FORMMenus.tb_Common_Pulsation.Visibility = BarItemVisibility.Always
        Else
            FORMMenus.tb_Common_Pulsation.Visibility = BarItemVisibility.Never
        End If

        FORMMenus.tb_Common_SystemProperties.Delimiter = True ' must do this so both items don"t appear on the same toolbar line.

        ' These seven common items are hidden no matter which window or flags are in effect, and
        ' nothing later in this method shows them again.
        FORMMenus.tb_Common_SolCtrl.Visibility = BarItemVisibility.Never
        FORMMenus.tb_Common_SimMode.Visibility = BarItemVisibility.Never
        FORMMenus.tb_Common_MOCSteady.Visibility = BarItemVisibility.Never
        FORMMenus.tb_Common_EnvironmentalProps.Visibility = BarItemVisibility.Never
        FORMMenus.tb_Common_Forces.Visibility = BarItemVisibility.Never
        FORMMenus.tb_Common_AdvancedTransient.Visibility = BarItemVisibility.Never
        FORMMenus.tb_Common_Sectioning.Visibility = BarItemVisibility.Never

        ' The item is relabelled on every call. Its visibility below is tied to XTSEnabled
        ' together with the transient analysis item, so the two are always shown or hidden as a
        ' pair.
        FORMMenus.tb_Common_MOCTransient.Caption = "Simulation Duration"
        FORMMenus.tb_Common_MOCTransient.Text = "Simulation Duration"
        FORMMenus.tb_Common_MOCTransient.UserData = "Simulation Duration" ' was Fluid Transient

        If XTSEnabled Then
            FORMMenus.tb_Common_MOCTransient.Visibility = BarItemVisibility.Always
            FORMMenus.tb_Analysis_Transient.Visibility = BarItemVisibility.Always
        Else
            FORMMenus.tb_Common_MOCTransient.Visibility = BarItemVisibility.Never
            FORMMenus.tb_Analysis_Transient.Visibility = BarItemVisibility.Never
        End If

        ' Check File Menu for visible or invisible ToolItems
        Dim AnyVisible As Boolean = False
        Dim Levels As Integer

        ' The File bar is forced visible before its links are checked. Unlike the later loops,
        ' which set DLink.Visible, this loop writes Visible on the item itself after casting it to
        ' AFTBarItem.
        FORMMenus.ts_File.Visible = True
        ' Visibility pass: for each File link, CheckToolVisible returns an Integer level for this
        ' window. For example, a level of 2 shows the item and 0 hides it.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_File.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            ' The Integer level becomes a Boolean, so any nonzero level shows the item and 0 hides
            ' it. The CType requires every File menu item to be an RENVEVIABarItem, or the cast
            ' throws.
            CType(DLink.Item, AFTBarItem).Visible = Levels
            If Levels Then AnyVisible = True
        Next
        AnyVisible = False

        Dim AnyVisibleEdit As Boolean = False
        Dim bstmp As AFTBarSubItem

        ' Each Edit link is set from its own level. When its item is an AFTBarSubItem, that
        ' sub-menu's links are checked one level deeper. A hidden parent does not stop its
        ' children from being evaluated, and deeper nesting is not walked.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Edit.CommandLinks

            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleEdit = True

            If TypeOf DLink.Item Is AFTBarSubItem Then

                bstmp = DLink.Item

                For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp.CommandLinks
                    Levels = CheckToolVisible(PrimaryWindow, DLink2)
                    DLink2.Visible = Levels
                Next
            End If
        Next
        AnyVisibleEdit = False

        ' The popup bar is walked through ItemLinks rather than CommandLinks, and its sub-menus
        ' are not descended into.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Popupsi.ItemLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisible = True
        Next
        Dim AnyVisibleview As Boolean = False

        Dim bstmp33 As AFTBarSubItem

        ' The View menu is walked the same way as Edit: top-level links from their level, and
        ' sub-menu children one level down.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_View.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True

            If TypeOf DLink.Item Is AFTBarSubItem Then

                bstmp33 = DLink.Item
                ' The two colour sub-menus are recognised by Name against items on FORMMDI, not
                ' FORMMenus. Their children are forced visible with no level check, while the
                ' parent link still follows its own level. If the parent's level is 0, the parent
                ' is hidden but its children are still set to True.
                If bstmp33.Name = FORMMDI.tb_Optimization_ColorLinks.Name Or bstmp33.Name = FORMMDI.tb_View_ColorDRs.Name Then
                    For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp33.CommandLinks
                        DLink2.Visible = True
                    Next
                Else
                    For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp33.CommandLinks
                        Levels = CheckToolVisible(PrimaryWindow, DLink2)
                        DLink2.Visible = Levels
                    Next
                End If

            End If
        Next
        AnyVisibleview = False

        ' Configure is a flat list here, so any sub-menu links under it keep their earlier
        ' visibility.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.tb_Configure.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True
        Next
        AnyVisibleview = False

        Dim bstmp2 As AFTBarSubItem

        ' Analysis links and the children of its AFTBarSubItem entries each get their own
        ' CheckToolVisible level.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Analysis.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True

            If TypeOf DLink.Item Is AFTBarSubItem Then
                bstmp2 = DLink.Item
                For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp2.CommandLinks
                    Levels = CheckToolVisible(PrimaryWindow, DLink2)
                    DLink2.Visible = Levels
                Next
            End If
        Next
        AnyVisibleview = False

        ' The Optimization bar is hidden here before the other menus are processed. The
        ' assignments further down leave it hidden as well.
        FORMMenus.ts_Optimization.Visible = False

        AnyVisibleview = False

        ' Only the Database bar's top-level links are checked. The ComplexityLevel test further
        ' down may still hide the whole bar.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Database.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True
        Next
        AnyVisibleview = False

        Dim bstmp3 As AFTBarSubItem

        ' Arrange and its sub-menus follow the same two-level pattern as Edit and Analysis.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Arrange.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True

            If TypeOf DLink.Item Is AFTBarSubItem Then
                bstmp3 = DLink.Item
                For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp3.CommandLinks
                    Levels = CheckToolVisible(PrimaryWindow, DLink2)
                    DLink2.Visible = Levels
                Next
            End If

        Next
        AnyVisibleview = False
        Dim bstmp6 As AFTBarSubItem

        ' Tools uses the same two-level walk, so each language or option sub-menu item gets its
        ' own level.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Tools.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True

            If TypeOf DLink.Item Is AFTBarSubItem Then
                bstmp6 = DLink.Item

                For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp6.CommandLinks
                    Levels = CheckToolVisible(PrimaryWindow, DLink2)
                    DLink2.Visible = Levels
                Next
            End If
        Next
        AnyVisibleview = False
        ' Window and Help are flat lists; each link's visibility comes straight from its level.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Window.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True
        Next
        AnyVisibleview = False

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Help.CommandLinks
            Levels = CheckToolVisible(PrimaryWindow, DLink)
            DLink.Visible = Levels
            If Levels Then AnyVisibleview = True
        Next

        ' The developer menu is shown only when EXE_Mode is False.
        If EXE_Mode = False Then
            FORMMenus.ts_Developer.Visible = True
        Else
            FORMMenus.ts_Developer.Visible = False ' Hide the developer menu when running in a distributed environment.
        End If

        ' The APS/ANS test has only an Else branch. The unconditional assignment after it leaves
        ' the Optimization bar hidden whichever way the test goes.
        If APSEnabled = True Or ANSEnabled = True Then
        Else
            FORMMenus.ts_Optimization.Visible = False ' only visible when simulation modes are enabled
        End If
        FORMMenus.ts_Optimization.Visible = False
        ' Every snap-to-grid link is forced visible without asking CheckToolVisible.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.tb_Arrange_SnaptoGridMenu.CommandLinks

            DLink.Visible = True

        Next
        ' At ComplexityLevel 100 or above, the whole Database bar is hidden after its links were
        ' evaluated. The links keep the Visible values set above.
        If ComplexityLevel >= 100 Then
            FORMMenus.ts_Database.Visible = False ' Older (<= VS 2015 Stop allowing for safety during cclink5 integrations will be handled manually
        End If

        ' These toolbar items are not reached by the menu loops, so each gets its own
        ' CheckToolVisible call. The same Integer-to-Boolean rule applies: any nonzero level shows
        ' the item.
        Dim ToolItem As AFTBarItem

        ToolItem = FORMMenus.TB_ALIGN
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ToolItem = FORMMenus.TB_OPENSPEC
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ToolItem = FORMMenus.TB_GLOBAL_EDIT
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ToolItem = FORMMenus.tb_Workspace_ListUndefinedObjects
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        Dim atmp As AFTBarItem
        Dim VisibleItem As Boolean 'one or more toolbar items on the set menu is visible

        VisibleItem = False

        ' Each link's item in the global junction set menu is assigned to an AFTBarItem.
        ' BeginGroup is set before the skip test, so the grouping is updated even in the viewer
        ' and in windows that skip the rest of the loop body.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Edit_Global_Junction.CommandLinks

            atmp = DLink.Item

            If atmp Is FORMMDI.TB_EDIT_GLOBALJCTCOMMON Then
                DLink.BeginGroup = True
            Else
                DLink.BeginGroup = False
            End If

            ' In the viewer, or in any window other than the workspace or model data window, the
            ' loop jumps to the next link. The item's Visible and Delimiter values are left as an
            ' earlier call set them.
            If ViewerVersion Then GoTo SkipThis
            Select Case PrimaryWindow
                Case PrimaryWindowEnum.WORKSPACE_WINDOW, PrimaryWindowEnum.MODEL_DATA_WINDOW
                Case Else : GoTo SkipThis
            End Select

            ' Val reads the leading number of UserData, so "12" gives 12 and text with no leading
            ' digits gives 0.
            Dim tmpjcttype As Integer = Val(atmp.UserData)

            ' If the junction type is not valid for this application, neither Visible nor
            ' Delimiter is touched, and the item keeps its previous state.
            If Version.IsJctTypeValidForApp(tmpjcttype) Then
                ' Only junction types that occur in the model (count above 0) show their edit
                ' item. A count of 0 hides it.
                If NumberOfComponentTypes(tmpjcttype) > 0 Then
                    atmp.Visible = True

                    ' In the workspace, the first shown item that is not the edit-current item
                    ' gets a delimiter and later ones do not. Example: type A has count 0, B has 3
                    ' and C has 1; A is hidden, B gets the delimiter and C does not. If the
                    ' edit-current item is shown first, it sets VisibleItem, so no later item gets
                    ' a delimiter. In the model data window only the common item does.
                    If VisibleItem = False And Not atmp Is FORMMDI.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT And PrimaryWindow <> PrimaryWindowEnum.MODEL_DATA_WINDOW Then
                        atmp.Delimiter = True
                    Else
                        atmp.Delimiter = False
                    End If

                    ' The common item always starts with a delimiter when it is shown, overriding
                    ' the choice just made.
                    If atmp Is FORMMDI.TB_EDIT_GLOBALJCTCOMMON Then
                        atmp.Delimiter = True
                    End If

                    VisibleItem = True
                Else
                    atmp.Visible = False
                End If
            End If

SkipThis:
        Next

        ' ToolItem still holds tb_Workspace_ListUndefinedObjects from before the loop, so this
        ' evaluates that item a second time.
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ' The four visual report items each take their visibility from their own level. Their
        ' enabled state is set again in the enable pass below.
        ToolItem = FORMMenus.TB_VR_LEGEND
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ToolItem = FORMMenus.TB_VR_FONTS
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ToolItem = FORMMenus.TB_VR_FONT_INC
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ToolItem = FORMMenus.TB_VR_FONT_DEC
        Levels = CheckToolVisible(PrimaryWindow, ToolItem)
        ToolItem.Visible = Levels

        ' GetAppNumber("") is compared with fixed numbers. For app number 1, the suggest-pump
        ' items on FORMMDI are shown in both the Output and Database menus; for any other number
        ' both are hidden.
        If GetAppNumber(CStr("")) = 1 Then
            FORMMDI.tb_Output_SuggestPump.Visible = True
            FORMMDI.tb_Database_SuggestPump.Visible = True
        Else
            FORMMDI.tb_Output_SuggestPump.Visible = False
            FORMMDI.tb_Database_SuggestPump.Visible = False
            ' set the toolbars false
        End If

        ' The app number is fetched again for each comparison. Numbers 9 and 20 hide the
        ' disconnect-scenario item; all others show it.
        Dim IsEPMOR As Boolean = GetAppNumber(CStr("")) = 9
        If IsEPMOR Or GetAppNumber(CStr("")) = 20 Then
            FORMMDI.tb_View_GenerateDisconnectScenario.Visible = False
        Else

            FORMMDI.tb_View_GenerateDisconnectScenario.Visible = True
        End If

        ' Enable pass: only levels of 0 or below are written. Example: 0 gives CBool(0) = False,
        ' so the item is disabled; -1 gives True, so it is enabled; 2 is skipped, and the item
        ' keeps whatever Enabled value it already had. This loop writes DLink.Item.Enabled, so the
        ' result applies to every link that shares the item.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_File.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Edit.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        ' The load-background sub-menu gets its own loop because the Edit and File loops above do
        ' not descend into sub-menus.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.tb_File_LoadBackground.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Popupsi.ItemLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        ' In this pass the Edit sub-menus (groups, flow path, renumber) are handled as separate
        ' bars. The visibility pass reached them through the Edit parent.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Edit_Groups.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If

        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Edit_Flow_Path.CommandLinks ' set flow path menu
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Renumber.CommandLinks ' set renumber menu
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        ' The View pass covers only top-level links. The bookmarks sub-menu is handled by the next
        ' loop.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_View.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_View_Bookmarks.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        ' The Analysis children (type, GSC, auto-size) are enabled through their own bars here,
        ' not through a nested walk.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Analysis.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.tb_Configure.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Analysis_Type.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Analysis_GSC.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Analysis_AutoSize.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        ' The links of the Optimization bar still get their enabled state even though the bar
        ' itself is hidden above.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Optimization.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Database.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        ' setting submenu items false, everything else can be handled as above and simply for as each is added
        Dim bstmp4 As AFTBarSubItem
        ' Arrange is the only menu in this pass that is walked two levels deep, so every Arrange
        ' sub-menu child gets its own CheckToolEnable level.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Arrange.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If

            If TypeOf DLink.Item Is AFTBarSubItem Then
                'and the other arrange submenus
                bstmp4 = DLink.Item
                For Each DLink2 As DevExpress.XtraBars.BarItemLink In bstmp4.CommandLinks
                    Levels = CheckToolEnable(PrimaryWindow, DLink2)
                    If Levels <= 0 Then
                        DLink2.Item.Enabled = CBool(Levels)
                    End If
                Next
            End If

        Next

        ' setting submenu items false, everything else can be handled as above and simply for as each is added
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Arrange_Primary_Windows.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next


        ' Tools, the language sub-menu and Window each get flat enable loops. Children of Tools'
        ' other sub-menus are not reached here.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Tools.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_sm_Options_Language.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.ts_Window.CommandLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next
        ' The workspace and graph-results bars are walked through ItemLinks and use the same rule
        ' for levels of 0 or below.
        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.tsb_Workspace.ItemLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next

        For Each DLink As DevExpress.XtraBars.BarItemLink In FORMMenus.tsb_Graph_Results.ItemLinks
            Levels = CheckToolEnable(PrimaryWindow, DLink)
            If Levels <= 0 Then
                DLink.Item.Enabled = CBool(Levels)
            End If
        Next


        ' These standalone items go through the same enable rule. A positive level leaves the
        ' item's Enabled value unchanged.
        ToolItem = FORMMenus.tb_Output_SuggestPump
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.TB_VR_LEGEND
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.TB_VR_FONTS
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.TB_VR_FONT_INC
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.TB_VR_FONT_DEC
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If


        ' The four password items are checked one by one. None of them is in the ts_File loop
        ' above, so each needs its own call.
        ToolItem = FORMMenus.tb_File_addPassword
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.tb_File_removePassword
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.tb_File_changePassword
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.tb_File_passwordReadOnlySettings
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ToolItem = FORMMenus.tb_Common_LastScenario
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ' For app number 20 the transfer-results item is hidden with no enable check. For other
        ' numbers this method does not set its visibility.
        If GetAppNumber(CStr("")) = 20 Then
            ToolItem = FORMMenus.tb_Output_TransferResultsToInitial
            ToolItem.Visible = False
        End If

        ' The annotation item gets its enabled state here. Its visibility is not set in this
        ' method.
        ToolItem = FORMMenus.tb_VR_Create_Annotation
        Levels = CheckToolEnable(PrimaryWindow, ToolItem)
        If Levels <= 0 Then
            ToolItem.Enabled = CBool(Levels)
        End If

        ' At ComplexityLevel 100 or above, this fixed set is hidden after both passes have run, so
        ' it overrides any level that showed these items. This includes the first link of
        ' rbOverview.
        If ComplexityLevel >= 100 Then
            FORMMenus.tb_Common_ScenarioManager.Visible = False
            FORMMenus.tb_Common_LastScenario.Visible = False
            FORMMenus.tsbPan.Visible = False
            FORMMenus.tb_Workspace_Find.Visible = False
            FORMMenus.tb_Workspace_LastView.Visible = False
            FORMMenus.tb_Output_SuggestPump.Visible = False
            FORMMenus.tb_Output_GenerateOptimizedScenario.Visible = False
            FORMMDIControls.rbOverview.Links().Item(0).Visible = False
        End If
        ' VERSION 11 Code Addition - This is kept in an effort to ease code transfer to Version 10
        Select Case PrimaryWindow
            ' Each window makes its own set of SetToolBeginGroup calls, and nothing resets them
            ' first. An item listed in one branch but not in another keeps the value from the last
            ' call that set it.
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                UpdateWorkspaceZoomMenu()

                SetToolBeginGroup(FORMMenus.tb_File, FORMMenus.tb_File_Excel_Import, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.ts_View_Select, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_Calculator, False)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ExtendedModelCheck, False)
                SetToolBeginGroup(FORMMenus.tb_Arrange, FORMMenus.tb_Analysis_SolutionControl, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ShowObjectStatus, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_clear, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_GlobalPipeEdit, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_GlobalJunctionEdit, False)
                ' In all five branches, the energy cost item gets False when costcalcMode is full
                ' cost and True for any other mode.
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, False)
                Else
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, True)
                End If
                ' In the viewer, the workspace also groups Edit Groups and the output language
                ' item.
                If ViewerVersion Then
                    SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_Groups, True)
                    SetToolBeginGroup(FORMMenus.tb_Options, FORMMenus.tb_Options_OutputLanguage, True)
                End If
                ' The Delete text comes from the language lookup. The workspace uses "&Delete" and
                ' the visual report uses "&Delete Annotation"; the other windows keep whichever
                ' text was set last.
                FORMMenus.tb_Edit_Delete.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Delete", "", "", "", "", "", "")
                ' UpdateStaticEditMenus is called only for the workspace and model data windows.
                UpdateStaticEditMenus()
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                SetToolBeginGroup(FORMMenus.tb_File, FORMMenus.tb_File_Excel_Import, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_Calculator, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ExtendedModelCheck, False)
                SetToolBeginGroup(FORMMenus.tb_Arrange, FORMMenus.tb_Analysis_SolutionControl, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ShowObjectStatus, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_clear, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_GlobalPipeEdit, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_GlobalJunctionEdit, False)
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, False)
                Else
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, True)
                End If

                If ViewerVersion Then
                    SetToolBeginGroup(FORMMenus.tb_Options, FORMMenus.tb_Options_OutputLanguage, True)
                End If
                UpdateStaticEditMenus()
            ' The output and graph windows skip the File Excel import, global pipe and global
            ' junction grouping calls that the two editing windows make.
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_Calculator, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ExtendedModelCheck, False)
                SetToolBeginGroup(FORMMenus.tb_Arrange, FORMMenus.tb_Analysis_SolutionControl, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ShowObjectStatus, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_clear, True)
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, False)
                Else
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, True)
                End If
                If ViewerVersion Then
                    SetToolBeginGroup(FORMMenus.tb_Options, FORMMenus.tb_Options_OutputLanguage, True)
                End If
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_Calculator, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ExtendedModelCheck, False)
                SetToolBeginGroup(FORMMenus.tb_Arrange, FORMMenus.tb_Analysis_SolutionControl, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ShowObjectStatus, True)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_clear, True)
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, False)
                Else
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, True)
                End If
                ' In the viewer, the graph window also starts a group at the save-graph item in
                ' the File menu.
                If ViewerVersion Then
                    SetToolBeginGroup(FORMMenus.tb_File, FORMMenus.tb_File_savegraphas, True)
                    SetToolBeginGroup(FORMMenus.tb_Options, FORMMenus.tb_Options_OutputLanguage, True)
                End If
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                ' The zoom checks cleared at the top are restored here for the visual report
                ' window.
                UpdateVisualReportZoomMenu()

                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_Calculator, True)
                SetToolBeginGroup(FORMMenus.tb_Arrange, FORMMenus.tb_Analysis_SolutionControl, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ShowObjectStatus, True)
                SetToolBeginGroup(FORMMenus.tb_View, FORMMenus.tb_View_ExtendedModelCheck, False)
                SetToolBeginGroup(FORMMenus.tb_Edit, FORMMenus.tb_Edit_clear, True)
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, False)
                Else
                    SetToolBeginGroup(FORMMenus.tb_Database, FORMMenus.tb_Database_EnergyCost, True)
                End If

                FORMMenus.tb_Edit_Delete.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Delete Annotation", "", "", "", "", "", "")
        End Select

        ' UpdateEditMenus and ChangeVisibleToolbars run only after all visibility, enable and
        ' grouping work, so they see the final per-window state.
        UpdateEditMenus()

        ChangeVisibleToolbars()

        ' The empty Catch means any exception in this block skips the rest of it silently,
        ' including the Search update. Execution then continues at the MenuIndex assignment.
        Try
            ' SetMenuAndToolbar is called only when exactly one object of a single kind is
            ' selected. For example, one junction plus one pipe matches no branch. Selection
            ' indexes start at 1.
            If SelectedObjs.NumSelectedJcts = 1 And SelectedObjs.NumSelectedPipes = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
                SetMenuAndToolbar(objtypesEnum.objtypeJct, SelectedObjs.GetSelectedJct(1), -1)
            ElseIf SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedAnnotations = 0 Then
                SetMenuAndToolbar(objtypesEnum.objtypePipe, SelectedObjs.GetSelectedPipe(1), -1)
            ElseIf SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedPipes = 0 And SelectedObjs.NumSelectedAnnotations = 1 Then
                SetMenuAndToolbar(objtypesEnum.objtypeAnnotation, SelectedObjs.GetSelectedAnnotation(1), -1)
            End If

            Dim AnySpecialJunction As Boolean
            AnySpecialJunction = False
            ' The junction scan stops at the first selected junction whose SpecialCondition is
            ' above 0. A value of 0 or below does not count.
            For counter2 As Integer = 1 To SelectedObjs.NumSelectedJcts
                If JctObj(SelectedObjs.GetSelectedJct(counter2)).SpecialCondition > 0 Then
                    AnySpecialJunction = True
                    Exit For
                End If
            Next counter2
            ' Once a junction is found, the pipe scan is skipped. The same flag also records a
            ' special condition on a pipe.
            If AnySpecialJunction Then GoTo AnyPipe1
            For counter2 As Integer = 1 To SelectedObjs.NumSelectedPipes
                If PipeObj(SelectedObjs.GetSelectedPipe(counter2)).SpecialCondition > 0 Then
                    AnySpecialJunction = True
                    Exit For
                End If
            Next counter2
AnyPipe1:

            ' Both the Edit menu item and the workspace toolbar button show the same pressed
            ' state.
            If AnySpecialJunction = True Then
                FORMMenus.tb_Edit_specialconditions.Pressed = True
            Else
                FORMMenus.tb_Edit_specialconditions.Pressed = False
            End If
            If AnySpecialJunction = True Then
                FORMMenus.tb_Workspace_spec_cond.Pressed = True
            Else
                FORMMenus.tb_Workspace_spec_cond.Pressed = False
            End If

            FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions", "", "", "", "", "", "")

            ' The Search state is chosen from FORMMDI.PrimaryWindowActive, not from the
            ' PrimaryWindow argument. A window value outside these five cases leaves Search
            ' enabled.
            FORMMDI.Search.Enabled = True

            Select Case FORMMDI.PrimaryWindowActive
                Case PrimaryWindowEnum.WORKSPACE_WINDOW
                    FORMMDI.Search.Enabled = True
                Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                    FORMMDI.Search.Enabled = False
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                    FORMMDI.Search.Enabled = True
                Case PrimaryWindowEnum.OUTPUT_WINDOW
                    FORMMDI.Search.Enabled = True
                Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                    FORMMDI.Search.Enabled = False
            End Select

        Catch ex As Exception
        End Try

        ' MenuIndex records the window whose menu set was just applied.
        FORMMDI.MenuIndex = PrimaryWindow

        ' The graph-all dropdown is re-pointed at FORMGraph's graph menu on every call, whatever
        ' the window.
        FORMMDI.tb_graphAll.DropDownControl = FORMGraph.cmGraphsi


        ' DockPanel6 is shown when any automated sizing is in use or the sizing mode is none, and
        ' hidden otherwise.
        If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
            FORMMDI.DockLayer.DockPanel6.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        Else
            FORMMDI.DockLayer.DockPanel6.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If

        ' The language and menu-text update runs last, after every visibility, enable and text
        ' assignment above.
        FORMMDI.UpdateMenuTextAndLanguage(True)

    End Sub

End Module
