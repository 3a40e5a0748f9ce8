' Lays out the valve editor's loss controls, with text comparisons in this file case-insensitive
' under Option Compare Text. SetupFormBeforeLoad resets the editor's state, fills the reduced-port
' combo, sizes the grids and loads their headers. Layout then runs in two levels.
' ArrangeFormForLossSource turns the checked source button into ActiveLossSource and places the
' loss-model option buttons that source offers. It then calls ArrangeFormForLossModel, which turns
' the checked model button into LocalLossModel, clears the parameter panel and calls one of the
' three per-source routines. Those routines set positions, visibility, tabs, panel heights and the
' optional-losses panel, and GetAppNumber picks the edition-specific variants throughout.
Option Compare Text

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form

#Region "AutoSized Code"

    ''' <summary>
    ''' Runs once before the form is shown and puts it in a known starting state: no cancel, both
    ''' jump indices at 0, no raw data file and no connected pipes. It then fills the lists, lays
    ''' out the controls and draws the transient graph from the headers it has just loaded.
    ''' </summary>
    Private Sub SetupFormBeforeLoad()

        Cancelled = False
        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        ' The form's ForeColor is forced to the system window-text color only while
        ' AFTListBoxesInitialized is False, so an earlier setting is left alone once that flag is
        ' set.
        If AFTListBoxesInitialized = False Then Me.ForeColor = SystemColors.WindowText

        'Set module level form object variable
        SetFormObj()

        ' "None" is the displayed placeholder for the raw data file and for both connected-pipe
        ' labels until real values are assigned.
        RawDataFileName = "None"

        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Text = "None"

        ' LoadFlag is True only while the combo boxes below are filled and the first
        ' characteristic source is selected, and it is cleared straight afterwards.
        LoadFlag = True

        ' Each entry pairs display text with an integer, and the integers do not follow list
        ' position: Ball Valve is listed first but carries 15, the gate, globe and angle types
        ' carry 0 to 6, and the plug types carry 16 to 18. Code reading the selection must use the
        ' stored number, not the index, and the additions must stay between BindStart and BindEnd.
        With CMB_RedPortType
            .BindStart()
            .RENVEVIAListAdd("Ball Valve", 15)
            .RENVEVIAListAdd("Gate Valve Type 1", 0)
            .RENVEVIAListAdd("Gate Valve Type 2", 1)
            .RENVEVIAListAdd("Globe Valve Type 1", 2)
            .RENVEVIAListAdd("Globe Valve Type 2", 3)
            .RENVEVIAListAdd("Angle Valve Type 1", 4)
            .RENVEVIAListAdd("Angle Valve Type 2", 5)
            .RENVEVIAListAdd("Angle Valve Type 3", 6)
            .RENVEVIAListAdd("Plug Valve Type 1", 16)
            .RENVEVIAListAdd("Plug Valve Type 2", 17)
            .RENVEVIAListAdd("Plug Valve Type 3", 18)
            .BindEnd()
        End With
        CMB_CharacteristicSource.SelectedIndex = 0

        LoadFlag = False

        'Reset Tab Icons
        SetTabIconImages()
        ' SetTabIconImages runs before the image list is attached to TAB_Specs, so the tabs take
        ' their icons from the freshly reset TabIcons.
        TAB_Specs.ImageList = TabIcons

        ArrangeForm()

        PredefinedCVVsOpenPctValuesLoad()

        'NEW Spec Junc Code -----------------------------------------
        New_JctLoad()

        'Size all datagrids
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        ' All three grids are sized with the same arguments, so they share one sizing rule.
        SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
        SizeGridGeneric(GRD_PctOpen, 10, 0, False, False)

        ' Both sets of headers must be in place before UpdateTransientGraph runs, because the
        ' graph is drawn at the end of setup.
        LoadPctOpenGridHeaders()
        LoadTransientGridHeaders()

        UpdateTransientGraph(False)

    End Sub

    ''' <summary>
    ''' The layout entry point when the loss source changes: it always finishes by calling
    ''' ArrangeFormForLossModel, so the parameter panel is rebuilt for the new source.
    ''' </summary>
    Private Sub ArrangeFormForLossSource()

        ' Select Case True takes the first checked source button. If none is checked,
        ' ActiveLossSource keeps its previous value, and the layout below follows that value.
        Select Case True
            Case OPT_ValveSource_User.Checked
                ActiveLossSource = LossSourceEnum.UserSpecified
            Case OPT_ValveSource_Characteristic.Checked
                ActiveLossSource = LossSourceEnum.Characteristic
            Case OPT_ValveSource_Handbook.Checked
                ActiveLossSource = LossSourceEnum.Handbook
        End Select

        ' Option buttons sit in a two-column grid at x 11 and 143, with rows at y 17, 39 and 61.
        ' The frame height is set to fit the rows used. User-specified takes three rows (height
        ' 90) in edition 1 and two rows (65) otherwise. Characteristic takes one row (45).
        ' Handbook takes two rows (65) in edition 1 and one row (45) otherwise.
        Select Case ActiveLossSource
            Case LossSourceEnum.UserSpecified

                ' In this case the first two rows are always Cv/Kv and K/resistance curve. The
                ' equivalent-length and Darby 3K buttons take a third row only in edition 1, and
                ' stay hidden in other editions.
                OPT_Loss_CvConstant.Location = New Point(11, 17)
                OPT_Loss_KvConstant.Location = New Point(143, 17)
                OPT_Loss_KConstant.Location = New Point(11, 39)
                OPT_Loss_ResistanceCurve.Location = New Point(143, 39)

                '**********************
                If GetAppNumber() = 1 Then
                    OPT_ValveSource_EquivLength.Location = New Point(11, 61)
                    OPT_ValveSource_Darby3K.Location = New Point(143, 61)
                End If
                '**********************

                OPT_Loss_CvConstant.Visible = True
                OPT_Loss_KvConstant.Visible = True
                OPT_Loss_KConstant.Visible = True
                OPT_Loss_ResistanceCurve.Visible = True

                '**********************
                If GetAppNumber() = 1 Then
                    OPT_ValveSource_EquivLength.Visible = True
                    OPT_ValveSource_Darby3K.Visible = True
                Else
                    OPT_ValveSource_EquivLength.Visible = False
                    OPT_ValveSource_Darby3K.Visible = False
                End If
                '**********************

                OPT_Loss_ReducedPort.Visible = False

                '**********************
                If GetAppNumber() = 1 Then
                    FRM_LossModel.Height = 90
                Else
                    FRM_LossModel.Height = 65
                End If
                '**********************

            Case LossSourceEnum.Characteristic

                ' Only Cv and Kv are offered for a characteristic source, so the other buttons
                ' keep their old locations and are just hidden. Hiding does not uncheck them, and
                ' the model is later read from Checked state, not visibility.
                OPT_Loss_CvConstant.Location = New Point(11, 17)
                OPT_Loss_KvConstant.Location = New Point(143, 17)

                OPT_Loss_CvConstant.Visible = True
                OPT_Loss_KvConstant.Visible = True
                OPT_Loss_KConstant.Visible = False
                OPT_Loss_ResistanceCurve.Visible = False
                OPT_ValveSource_EquivLength.Visible = False
                OPT_ValveSource_Darby3K.Visible = False
                OPT_Loss_ReducedPort.Visible = False

                FRM_LossModel.Height = 45

            Case LossSourceEnum.Handbook

                ' Handbook puts K factor and reduced port on the first row. Edition 1 adds
                ' equivalent length and Darby 3K on a second row, moved up from the third row used
                ' by the user-specified layout.
                OPT_Loss_KConstant.Location = New Point(11, 17)
                OPT_Loss_ReducedPort.Location = New Point(143, 17)

                '**********************
                If GetAppNumber() = 1 Then
                    OPT_ValveSource_EquivLength.Location = New Point(11, 39)
                    OPT_ValveSource_Darby3K.Location = New Point(143, 39)
                End If
                '***********************

                OPT_Loss_CvConstant.Visible = False
                OPT_Loss_KvConstant.Visible = False
                OPT_Loss_KConstant.Visible = True
                OPT_Loss_ResistanceCurve.Visible = False

                '**********************
                If GetAppNumber() = 1 Then
                    OPT_ValveSource_EquivLength.Visible = True
                    OPT_ValveSource_Darby3K.Visible = True
                Else
                    OPT_ValveSource_EquivLength.Visible = False
                    OPT_ValveSource_Darby3K.Visible = False
                End If
                '***********************

                OPT_Loss_ReducedPort.Visible = True

                '**********************
                If GetAppNumber() = 1 Then
                    FRM_LossModel.Height = 65
                Else
                    FRM_LossModel.Height = 45
                End If
                '**********************


        End Select

        ' The percent-open grid is recolored after each source change, and the model layout
        ' follows, so the parameter panel always matches the current source.
        ColorPctOpenGrid()
        ArrangeFormForLossModel()

    End Sub

    ''' <summary>
    ''' Recomputes LocalLossModel from the option buttons and rebuilds the parameter panel for the
    ''' current ActiveLossSource. It is called at the end of ArrangeFormForLossSource.
    ''' </summary>
    Private Sub ArrangeFormForLossModel()

        ' In edition 20 a resistance-curve model unchecks and disables the exit-valve group. The
        ' Else branch only re-enables it and leaves its check state as it is.
        If GetAppNumber() = 20 AndAlso OPT_Loss_ResistanceCurve.Checked = True Then
            GRP_ExitValve.AFTChecked = False
            GRP_ExitValve.Enabled = False
        Else
            GRP_ExitValve.Enabled = True
        End If

        ' The first checked button wins, in the order Cv, Kv, K factor, resistance curve,
        ' equivalent length, Darby 3K, reduced port. With none checked, LocalLossModel keeps its
        ' previous value.
        Select Case True
            Case OPT_Loss_CvConstant.Checked
                LocalLossModel = LocalLossModelEnum.CV
            Case OPT_Loss_KvConstant.Checked
                LocalLossModel = LocalLossModelEnum.KV
            Case OPT_Loss_KConstant.Checked
                LocalLossModel = LocalLossModelEnum.KFactor
            Case OPT_Loss_ResistanceCurve.Checked
                LocalLossModel = LocalLossModelEnum.ResistanceCurve
            Case OPT_ValveSource_EquivLength.Checked
                LocalLossModel = LocalLossModelEnum.EquivLength
            Case OPT_ValveSource_Darby3K.Checked
                LocalLossModel = LocalLossModelEnum.Darby3K
            Case OPT_Loss_ReducedPort.Checked
                LocalLossModel = LocalLossModelEnum.ReducedPort
        End Select

        ' The invalid-length warning is cleared on every rebuild. Only the handbook
        ' equivalent-length layout can show it again, and only when a length reads as not
        ' available.
        PIC_EquivLengthInvalid.Visible = False

        ' The per-source routines below mostly just switch on the controls they need, so the panel
        ' is cleared first. Otherwise controls from the previous model would stay on screen.
        HideAllControlsinFrame(Me, PNL_LossParams)

        ' If ActiveLossSource matches none of these values, no routine runs and the panel stays as
        ' the call above left it.
        Select Case ActiveLossSource
            Case LossSourceEnum.UserSpecified
                ArrangeFormForUserSpecifiedLossModels()
            Case LossSourceEnum.Characteristic
                ArrangeFormForCharacteristicLossModels()
            Case LossSourceEnum.Handbook
                ArrangeFormForHandbookLossModels()
        End Select

    End Sub

    ''' <summary>
    ''' Lays out PNL_LossParams for a user-specified source: one branch per model, each setting
    ''' positions, label text, visible tabs, the panel height and the restricted/optional-losses
    ''' panel.
    ''' </summary>
    Private Sub ArrangeFormForUserSpecifiedLossModels()

        ' The characteristic layout disables TXT_Loss, so it is re-enabled here before any
        ' user-specified model uses it.
        TXT_Loss.Enabled = True

        ' xt is enabled here for editions 6 and 20, the same editions that position and show it
        ' below.
        If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
            TXT_xt.Enabled = True
        End If

        Select Case LocalLossModel

            ' Cv and Kv share one layout and differ only in the label text. The 36-wide label at x
            ' 77 ends at 113, just over the text box at x 111.
            Case LocalLossModelEnum.CV, LocalLossModelEnum.KV

                'Position control
                LBL_Loss.Width = 36
                LBL_Loss.Location = New Point(77, 22)
                TXT_Loss.Location = New Point(111, 19)

                'XT
                If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
                    LBL_xt.Location = New Point(77, 50)
                    TXT_xt.Location = New Point(111, 48)
                    BTN_XTHelp.Location = New Point(178, 48)
                    BTN_XTGuide.Location = New Point(201, 48)
                End If
                '---

                'Assign changeable label
                If LocalLossModel = LocalLossModelEnum.CV Then
                    LBL_Loss.Text = "Cv:"
                Else
                    LBL_Loss.Text = "Kv:"
                End If

                'Make controls visible
                LBL_Loss.Visible = True
                TXT_Loss.Visible = True

                'XT
                If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
                    LBL_xt.Visible = True
                    TXT_xt.Visible = True
                    BTN_XTHelp.Visible = True
                    BTN_XTGuide.Visible = True
                End If
                '---

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                ' The tab is switched only when another page is selected, so the current page is
                ' not reassigned.
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                ' Panel height follows the number of rows at about 28 pixels each: 48 for one row,
                ' 76 when the xt row at y 48 is added in editions 6 and 20.
                If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
                    PNL_LossParams.Height = 76
                Else
                    PNL_LossParams.Height = 48
                End If

                ' Editions 1 and 9 show the panel as "Restricted Area" in arrangement 1, and
                ' edition 6 shows it as "Optional Losses" in arrangement 3. Every other edition
                ' hides it.
                If GetAppNumber() = 1 Or GetAppNumber() = 9 Then
                    PNL_RestrictedAndOptionalLosses.Visible = True
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area"
                    ArrangeOptionalLossesPanel(1)
                Else
                    If GetAppNumber() = 6 Then
                        PNL_RestrictedAndOptionalLosses.Visible = True
                        PNL_RestrictedAndOptionalLosses.Caption = "Optional Losses"
                        ArrangeOptionalLossesPanel(3)
                    Else
                        PNL_RestrictedAndOptionalLosses.Visible = False
                    End If
                End If

            ' A K factor uses a wider, 72-pixel label starting at x 45 so that "K Factor:" fits,
            ' and it keeps the single-row height of 48.
            Case LocalLossModelEnum.KFactor

                'Position control
                LBL_Loss.Width = 72
                LBL_Loss.Location = New Point(45, 22)
                TXT_Loss.Location = New Point(111, 19)

                'Assign changeable label
                LBL_Loss.Text = "K Factor:"

                'Make controls visible
                LBL_Loss.Visible = True
                TXT_Loss.Visible = True

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 48

                ' For K factor the panel shows in every edition. Only the caption depends on
                ' edition: restricted area in editions 1 and 9, sonic CdA otherwise.
                PNL_RestrictedAndOptionalLosses.Visible = True
                If GetAppNumber() = 1 Or GetAppNumber() = 9 Then
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                Else
                    PNL_RestrictedAndOptionalLosses.Caption = "Sonic CdA and Optional Losses"
                End If

                ArrangeOptionalLossesPanel(2)

            ' A resistance curve needs no value box, only the constants button. The curve tabs
            ' replace the characteristic tabs, and the curve graph is selected every time rather
            ' than only when another page is showing.
            Case LocalLossModelEnum.ResistanceCurve

                BTN_Constants.Location = New Point(86, 22)
                BTN_Constants.Visible = True

                TAB_Curve_Graph.TabVisible = True
                TAB_Curve_ParametersAndConstants.TabVisible = True
                TAB_Characteristic_Data.TabVisible = False
                TAB_Characteristic_Graph.TabVisible = False
                TAB_Curve.SelectedTabPage = TAB_Curve_Graph

                PNL_LossParams.Height = 55

                PNL_RestrictedAndOptionalLosses.Visible = True
                If GetAppNumber() = 1 Or GetAppNumber() = 9 Then
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                Else
                    PNL_RestrictedAndOptionalLosses.Caption = "Sonic CdA and Optional Losses"
                End If

                ArrangeOptionalLossesPanel(2)

            ' Equivalent length takes two rows, the length with its units and the adjusted length,
            ' so the panel height is 76.
            Case LocalLossModelEnum.EquivLength

                'Position control
                LBL_LengthVal.Location = New Point(53, 22)
                TXT_LengthVal.Location = New Point(111, 19)
                CMB_LengthUnits.Location = New Point(179, 19)
                LBL_AdjustedLengthVal.Location = New Point(9, 50)
                TXT_AdjustedLengthVal.Location = New Point(111, 47)
                LBL_AdjustedLengthUnits.Location = New Point(182, 49)

                'Make controls visible
                LBL_LengthVal.Visible = True
                TXT_LengthVal.Visible = True
                CMB_LengthUnits.Visible = True
                LBL_AdjustedLengthVal.Visible = True
                TXT_AdjustedLengthVal.Visible = True
                LBL_AdjustedLengthUnits.Visible = True

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 76

                ' Only edition 1 shows the restricted-area panel for equivalent length. Every
                ' other edition hides it.
                If GetAppNumber() = 1 Then
                    PNL_RestrictedAndOptionalLosses.Visible = True
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                    ArrangeOptionalLossesPanel(2)
                Else
                    PNL_RestrictedAndOptionalLosses.Visible = False
                End If

            ' Darby 3K takes three coefficient rows, K1 to K3 at y 20, 48 and 75, so the panel
            ' grows to 105. Only the first label's text is set here.
            Case LocalLossModelEnum.Darby3K

                'Position Control1
                LBL_Loss.Width = 36
                LBL_Loss.Text = "K1:"
                LBL_Loss.Location = New Point(77, 22)
                TXT_Loss.Location = New Point(111, 20)

                'Position Control2
                LBL_Loss2.Location = New Point(77, 50)
                TXT_Loss2.Location = New Point(111, 48)

                'Position Control3
                LBL_Loss3.Location = New Point(74, 77)
                TXT_Loss3.Location = New Point(111, 75)

                'Make controls visible
                LBL_Loss.Visible = True
                TXT_Loss.Visible = True
                LBL_Loss2.Visible = True
                TXT_Loss2.Visible = True
                LBL_Loss3.Visible = True
                TXT_Loss3.Visible = True

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 105

                If GetAppNumber() = 1 Then
                    PNL_RestrictedAndOptionalLosses.Visible = True
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                    ArrangeOptionalLossesPanel(2)
                Else
                    PNL_RestrictedAndOptionalLosses.Visible = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Builds a fixed stack: percent open on row 1, Cv or Kv on row 2 and, in editions 6 and 20, xt
    ''' on row 3. The panel height tracks this at 105 for three rows and 76 for two.
    ''' </summary>
    Private Sub ArrangeFormForCharacteristicLossModels()

        LBL_PctOpen.Location = New Point(9, 22)
        TXT_PctOpen.Location = New Point(111, 20)

        LBL_Loss.Location = New Point(77, 50)
        LBL_Loss.Width = 36
        TXT_Loss.Location = New Point(111, 48)

        'xt
        If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
            LBL_xt.Location = New Point(77, 77)
            TXT_xt.Location = New Point(111, 75)
            BTN_XTHelp.Location = New Point(178, 75)
            BTN_XTGuide.Location = New Point(201, 75)
        End If
        '--------------

        If LocalLossModel = LocalLossModelEnum.CV Then
            LBL_Loss.Text = "Cv:"
        Else
            LBL_Loss.Text = "Kv:"
        End If

        LBL_PctOpen.Visible = True
        TXT_PctOpen.Visible = True
        LBL_Loss.Visible = True
        TXT_Loss.Visible = True
        ' The Cv/Kv box is shown but read-only in characteristic mode. The user-specified and
        ' handbook routines re-enable it when they run.
        TXT_Loss.Enabled = False

        'xt---------------
        If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
            LBL_xt.Visible = True
            TXT_xt.Visible = True
            BTN_XTHelp.Visible = True
            BTN_XTGuide.Visible = True
            ' This disable is undone only in the user-specified path, and only for editions 6 and
            ' 20.
            TXT_xt.Enabled = False
        End If
        '-------------------

        TAB_Curve_Graph.TabVisible = False
        TAB_Curve_ParametersAndConstants.TabVisible = False
        TAB_Characteristic_Data.TabVisible = True
        TAB_Characteristic_Graph.TabVisible = True
        If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

        If GetAppNumber() = 6 Or GetAppNumber() = 20 Then
            PNL_LossParams.Height = 105
        Else
            PNL_LossParams.Height = 76
        End If

        ' Arrangement 1 is applied in every edition. Edition 6 then applies arrangement 3 and
        ' shows the panel, and every other edition hides the panel.
        ArrangeOptionalLossesPanel(1)

        If GetAppNumber() = 6 Then
            PNL_RestrictedAndOptionalLosses.Visible = True
            PNL_RestrictedAndOptionalLosses.Caption = "Optional Losses"
            ArrangeOptionalLossesPanel(3)
        Else
            PNL_RestrictedAndOptionalLosses.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Lays out PNL_LossParams for a handbook source. Each model puts its selector row at the top
    ''' and the loss inputs under it, in rows at y 20, 48, 75, 103 and 131.
    ''' </summary>
    Private Sub ArrangeFormForHandbookLossModels()

        ' TXT_Loss is re-enabled here for the same reason as in the user-specified layout: the
        ' characteristic layout leaves it disabled.
        TXT_Loss.Enabled = True

        Select Case LocalLossModel

            Case LocalLossModelEnum.KFactor

                'Position controls

                LBL_RedPortType.Location = New Point(45, 22)

                ' The valve subtype combo takes row 1 and the generic-valve combo takes row 2,
                ' with K on row 3, so the panel height is 105.
                CMB_GenericValves.Location = New Point(115, 48)
                LBL_ValveSubtype.Location = New Point(29, 50)
                CMB_ValveSubtype.Location = New Point(115, 20)

                'k
                LBL_Loss.Location = New Point(59, 77)
                LBL_Loss.Width = 72
                TXT_Loss.Location = New Point(115, 75)

                'Assign changeable label
                LBL_Loss.Text = "K Factor:"

                'Make Controls Visible

                LBL_Loss.Visible = True
                TXT_Loss.Visible = True

                CMB_GenericValves.Visible = True

                LBL_RedPortType.Visible = True
                LBL_ValveSubtype.Visible = True
                CMB_ValveSubtype.Visible = True

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 105

                PNL_RestrictedAndOptionalLosses.Visible = True
                If GetAppNumber() = 1 Or GetAppNumber() = 9 Then
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                Else
                    PNL_RestrictedAndOptionalLosses.Caption = "Sonic CdA and Optional Losses"
                End If

                ArrangeOptionalLossesPanel(2)

            Case LocalLossModelEnum.EquivLength

                'Position controls
                LBL_RedPortType.Location = New Point(45, 22)

                ' CMB_AltLoss is sized first because the warning icon is placed from its right
                ' edge: 115 + 157 + 1 puts the icon at x 273.
                CMB_AltLoss.Location = New Point(115, 20)
                CMB_AltLoss.Width = 157

                PIC_EquivLengthInvalid.Location = New Point(CMB_AltLoss.Right + 1, 22)

                LBL_LengthVal.Location = New Point(64, 50)
                TXT_LengthVal.Location = New Point(115, 48)
                CMB_LengthUnits.Location = New Point(180, 48)
                LBL_AdjustedLengthVal.Location = New Point(21, 77)
                TXT_AdjustedLengthVal.Location = New Point(115, 75)
                LBL_AdjustedLengthUnits.Location = New Point(182, 77)

                'Make Controls Visible
                LBL_RedPortType.Visible = True
                ' This label is shared with the reduced-port layout, so its combo is hidden
                ' explicitly in case the earlier clearing left it visible.
                CMB_RedPortType.Visible = False
                CMB_AltLoss.Visible = True
                LBL_LengthVal.Visible = True
                TXT_LengthVal.Visible = True
                CMB_LengthUnits.Visible = True
                LBL_AdjustedLengthVal.Visible = True
                TXT_AdjustedLengthVal.Visible = True
                LBL_AdjustedLengthUnits.Visible = True

                ' With Option Compare Text this match ignores case. Either length reading as the
                ' not-available text is enough to show the warning.
                If TXT_LengthVal.Text = GetSpecialOutputTextNA() OrElse TXT_AdjustedLengthVal.Text = GetSpecialOutputTextNA() Then
                    PIC_EquivLengthInvalid.Visible = True
                End If

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 105

                If GetAppNumber() = 1 Then
                    PNL_RestrictedAndOptionalLosses.Visible = True
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                    ArrangeOptionalLossesPanel(2)
                Else
                    PNL_RestrictedAndOptionalLosses.Visible = False
                End If

            ' Darby 3K widens the combo to 242 and moves it left to x 105. The three coefficient
            ' rows follow under it at y 48, 75 and 103, which gives four rows and a height of 133.
            Case LocalLossModelEnum.Darby3K

                'Position controls
                LBL_RedPortType.Location = New Point(35, 22)

                CMB_AltLoss.Location = New Point(105, 20)
                CMB_AltLoss.Width = 242

                'Assign changeable text to controls
                LBL_Loss.Text = "K1:"

                'Position Controls
                LBL_Loss.Location = New Point(77, 50)
                TXT_Loss.Location = New Point(105, 48)
                LBL_Loss2.Location = New Point(79, 77)
                TXT_Loss2.Location = New Point(105, 75)
                LBL_Loss3.Location = New Point(76, 105)
                TXT_Loss3.Location = New Point(105, 103)


                'Make Controls Visible
                LBL_RedPortType.Visible = True
                CMB_RedPortType.Visible = False
                CMB_AltLoss.Visible = True
                LBL_Loss.Visible = True
                TXT_Loss.Visible = True
                LBL_Loss2.Visible = True
                TXT_Loss2.Visible = True
                LBL_Loss3.Visible = True
                TXT_Loss3.Visible = True

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 133

                If GetAppNumber() = 1 Then
                    PNL_RestrictedAndOptionalLosses.Visible = True
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                    ArrangeOptionalLossesPanel(2)
                Else
                    PNL_RestrictedAndOptionalLosses.Visible = False
                End If

                ArrangeOptionalLossesPanel(2)

            ' Reduced port uses the most rows, five in all. The type, the port diameter with
            ' units, the inlet angle, and the outlet angle with its same-angle checkbox come
            ' first, and the K factor is last at y 131, giving a height of 161.
            Case LocalLossModelEnum.ReducedPort

                'Position controls
                LBL_RedPortType.Location = New Point(45, 22)
                CMB_RedPortType.Location = New Point(115, 20)

                LBL_PortDia.Location = New Point(14, 50)
                TXT_PortDia.Location = New Point(115, 48)
                CMB_RedPortUnits.Location = New Point(181, 48)

                LBL_InletAngle.Location = New Point(49, 77)
                TXT_InletAngle.Location = New Point(115, 75)

                LBL_OutletAngle.Location = New Point(42, 105)
                TXT_OutletAngle.Location = New Point(115, 103)
                CHK_AngleSame.Location = New Point(182, 103)

                LBL_Loss.Location = New Point(60, 133)
                TXT_Loss.Location = New Point(115, 131)

                'Assign changeable label
                LBL_Loss.Text = "K Factor:"

                'Make Controls Visible
                LBL_Loss.Visible = True
                TXT_Loss.Visible = True
                LBL_RedPortType.Visible = True
                CMB_RedPortType.Visible = True
                LBL_PortDia.Visible = True
                TXT_PortDia.Visible = True
                CMB_RedPortUnits.Visible = True
                LBL_InletAngle.Visible = True
                TXT_InletAngle.Visible = True
                LBL_OutletAngle.Visible = True
                TXT_OutletAngle.Visible = True
                CHK_AngleSame.Visible = True

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
                TAB_Characteristic_Data.TabVisible = True
                TAB_Characteristic_Graph.TabVisible = True
                If TAB_Curve.SelectedTabPage IsNot TAB_Characteristic_Data Then TAB_Curve.SelectedTabPage = TAB_Characteristic_Data

                PNL_LossParams.Height = 161

                ' For reduced port the panel shows in every edition, with the same caption rule as
                ' the handbook K-factor layout.
                PNL_RestrictedAndOptionalLosses.Visible = True
                If GetAppNumber() = 1 Or GetAppNumber() = 9 Then
                    PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
                Else
                    PNL_RestrictedAndOptionalLosses.Caption = "Sonic CdA and Optional Losses"
                End If

                ArrangeOptionalLossesPanel(2)

        End Select

    End Sub

    ''' <summary>
    ''' Hides every child of the optional-losses panel except its header bar, so the header stays
    ''' visible while the contents are cleared.
    ''' </summary>
    Private Sub SetOptionalLossesControlsInvisible()
        For Each ctrl As Control In PNL_RestrictedAndOptionalLosses.Controls
            If ctrl IsNot PNL_RestrictedAndOptionalLosses.HeaderBar Then ctrl.Visible = False
        Next
    End Sub

#End Region

End Class
