' Implements part of the pipe fitting loss dialog: one-time setup of default options, source check
' boxes and category tags before the form is shown, and the adding of area-change fittings to the
' loss list. SetupFormBeforeLoad raises LoadFlag while it sets controls, then clears it at the
' end. It hides the Darby 3K source boxes and pulls the controls below them up so no gap is left.
' AddAreaChange reads the chosen option buttons and combo texts into a tab-separated list entry,
' then refreshes the area-change total through CalcTotalKInList.
Imports System.Math
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.DateAndTime
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraCharts.Native
Imports System.Windows.Forms.DataVisualization.Charting.SeriesChartType
Imports PipeNet.Internals
Imports RENVEVIALicensing
Imports DevExpress.Utils.Extensions
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts

Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    ''' <summary>
    ''' The three Darby 3K source boxes are hidden and unchecked by SetupFormBeforeLoad, so the user
    ''' never sees them.
    ''' </summary>
    Public WithEvents CHK_Bend_Darby3K As System.Windows.Forms.CheckBox

    Public WithEvents CHK_Valve_Darby3K As System.Windows.Forms.CheckBox

    Public WithEvents CHK_CheckValve_Darby3K As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These K1, Ki and Kd labels for bends, valves and check valves are all hidden during setup,
    ''' together with LBL_PlusDynamicLosses.
    ''' </summary>
    Public WithEvents LBL_LossKd_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_Kd_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_LossKi_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_Ki_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_LossK1_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_K1_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_LossKd_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_Kd_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_LossKi_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_Ki_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_LossK1_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_K1_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_LossKd_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_Kd_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_LossKi_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_Ki_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_LossK1_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_K1_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_PlusDynamicLosses As System.Windows.Forms.Label
    Public WithEvents LBL_TotalKTitle_Summary As System.Windows.Forms.Label

    '---Loss Variables
    '-------------------------------------------
    Friend Property Cancelled() As Boolean
        Get
            ' Plain wrapper over mvarCancelled, with no checks in either accessor.
            Return mvarCancelled
        End Get
        Set(ByVal value As Boolean)
            mvarCancelled = value
        End Set
    End Property

    ''' <summary>
    ''' Plain wrapper over mvarLossDataString; the value is stored and returned as given.
    ''' </summary>
    Friend Property LossDataString() As String
        Get
            Return mvarLossDataString
        End Get
        Set(ByVal value As String)
            mvarLossDataString = value
        End Set
    End Property

    ''' <summary>
    ''' Must run before the form loads. Every control it sets is changed while LoadFlag is True, and
    ''' LoadFlag is only cleared on the last line.
    ''' </summary>
    Friend Sub SetupFormBeforeLoad()
        'This procedure does general setup of the form before the form loads and is shown

        LoadFlag = True                                     'Set Loading Flag To prevent execution during setup

        ' Exactly one area-change type starts selected: contraction to a smaller area, with an
        ' abrupt shape.
        OPT_AreaChangeType_Exp_to_PipeArea.Checked = False
        OPT_AreaChangeType_Cont_to_PipeArea.Checked = False
        OPT_AreaChangeType_Exp_to_LargerArea.Checked = False
        OPT_AreaChangeType_Cont_to_SmallArea.Checked = True

        OPT_Shape_Abrupt.Checked = True
        OPT_Shape_Conical.Checked = False

        'REMOVE DARBY & 3K FROM NORMAL USE
        '---------------------------------------------------
        CHK_Bend_Crane.Checked = True
        CHK_Bend_User.Checked = True
        CHK_Bend_Darby3K.Checked = True

        ' Whatever state the box had, it ends up hidden and unchecked.
        CHK_Bend_Darby3K.Checked = True
        CHK_Bend_Darby3K.Visible = False
        CHK_Bend_Darby3K.Checked = False
        ' The frame shrinks by the hidden box's height and the favorites box moves up by the same
        ' amount. For example, a 17-pixel box turns a 120-pixel frame into 103 and lifts the
        ' favorites box by 17.
        FRM_Source_Bends.Height = FRM_Source_Bends.Height - CHK_Bend_Darby3K.Height
        CHK_ShowFavorites_Bend.Top = CHK_ShowFavorites_Bend.Top - CHK_Bend_Darby3K.Height


        LBL_K1_Bends.Visible = False
        LBL_Ki_Bends.Visible = False
        LBL_Kd_Bends.Visible = False
        LBL_LossK1_Bends.Visible = False
        LBL_LossKi_Bends.Visible = False
        LBL_LossKd_Bends.Visible = False

        LBL_K1_Valves.Visible = False
        LBL_Ki_Valves.Visible = False
        LBL_Kd_Valves.Visible = False
        LBL_LossK1_Valves.Visible = False
        LBL_LossKi_Valves.Visible = False
        LBL_LossKd_Valves.Visible = False

        LBL_K1_CheckValves.Visible = False
        LBL_Ki_CheckValves.Visible = False
        LBL_Kd_CheckValves.Visible = False
        LBL_LossK1_CheckValves.Visible = False
        LBL_LossKi_CheckValves.Visible = False
        LBL_LossKd_CheckValves.Visible = False

        LBL_PlusDynamicLosses.Visible = False


        '-----------------------------------------
        CHK_Valve_User.Checked = True
        CHK_Valve_Miller.Checked = True
        CHK_Valve_Idelchik.Checked = True
        CHK_Valve_Crane.Checked = True
        CHK_Valve_Darby3K.Checked = True
        CHK_Valve_Darby3K.Visible = False
        CHK_Valve_Darby3K.Checked = False
        ' Same pattern as for bends. The user box, the valve type title, the valve type combo and
        ' the favorites box all move up by the hidden box's height.
        FRM_Source_Valves.Height = FRM_Source_Valves.Height - CHK_Valve_Darby3K.Height
        CHK_Valve_User.Top = CHK_Valve_User.Top - CHK_Valve_Darby3K.Height

        'Move up controls by the height of the hidden Darby3k checkbox
        '-------------------------------------

        LBL_ValveTypeTitle.Top = LBL_ValveTypeTitle.Top - CHK_Valve_Darby3K.Height
        ' Moved up by the same height as the title, so the combo stays lined up with it.
        CMB_ValveTypes.Top = CMB_ValveTypes.Top - CHK_Valve_Darby3K.Height
        CHK_ShowFavorites_Valve.Top = CHK_ShowFavorites_Valve.Top - CHK_Valve_Darby3K.Height


        '------------------------------------------
        CHK_Orifice_Crane.Checked = True
        CHK_Orifice_Idelchik.Checked = True
        CHK_Orifice_Miller.Checked = True
        CHK_Orifice_User.Checked = True


        '-------------------------------------------
        CHK_Entrance_Crane.Checked = True
        CHK_Entrance_User.Checked = True

        '------------------------------------------
        CHK_Other_Idelchik.Checked = True
        CHK_Other_Miller.Checked = True
        CHK_Other_User.Checked = True

        CHK_CheckValve_User.Checked = True
        CHK_CheckValve_Crane.Checked = True
        CHK_CheckValve_Idelchik.Checked = True
        CHK_CheckValve_Miller.Checked = True
        CHK_CheckValve_Darby3K.Checked = True
        CHK_CheckValve_Darby3K.Visible = False
        CHK_CheckValve_Darby3K.Checked = False
        ' Check valves repeat the pattern: the frame shrinks, and the user and favorites boxes
        ' move up.
        FRM_Source_CheckValves.Height = FRM_Source_CheckValves.Height - CHK_CheckValve_Darby3K.Height
        CHK_CheckValve_User.Top = CHK_CheckValve_User.Top - CHK_CheckValve_Darby3K.Height
        CHK_ShowFavorites_CheckValve.Top = CHK_ShowFavorites_CheckValve.Top - CHK_CheckValve_Darby3K.Height

        CHK_Flange_Other.Checked = True
        CHK_Flange_User.Checked = True


        'Set Tag Values for Fitting Catagory Enum
        '-----------------------------------------------


        TAB_AreaChanges.Tag = FittingLossItem.addlossCatEnum.addlossCatSpecial
        TAB_Bends.Tag = FittingLossItem.addlossCatEnum.addlossCatElbow
        TAB_Valves.Tag = FittingLossItem.addlossCatEnum.addlossCatValve
        TAB_CheckValves.Tag = FittingLossItem.addlossCatEnum.addlossCatChkValve
        TAB_Orifices.Tag = FittingLossItem.addlossCatEnum.addlossCatOrifice
        TAB_EntranceExits.Tag = FittingLossItem.addlossCatEnum.addlossCatEntExit
        TAB_Others.Tag = FittingLossItem.addlossCatEnum.addlossCatOther
        TAB_Flanges.Tag = FittingLossItem.addlossCatEnum.addlossCatFlange


        ' Grids get the same category tags as their tabs. The area-change tab has no grid tagged
        ' here, because its items go into LST_PipeLosses.
        GRD_AddLoss_Bends.Tag = FittingLossItem.addlossCatEnum.addlossCatElbow
        GRD_AddLoss_Valves.Tag = FittingLossItem.addlossCatEnum.addlossCatValve
        GRD_AddLoss_CheckValves.Tag = FittingLossItem.addlossCatEnum.addlossCatChkValve
        GRD_AddLoss_Orifices.Tag = FittingLossItem.addlossCatEnum.addlossCatOrifice
        GRD_AddLoss_EntranceExits.Tag = FittingLossItem.addlossCatEnum.addlossCatEntExit
        GRD_AddLoss_Others.Tag = FittingLossItem.addlossCatEnum.addlossCatOther
        GRD_AddLoss_Flanges.Tag = FittingLossItem.addlossCatEnum.addlossCatFlange

        LoadFlag = False                                                'Reset Loading Flag
    End Sub

#Region "Area Changes"
    Private Sub AddAreaChange()
        'This procedure adds selected area change item to the list
        '-----------------------------------------------------
        'Sample List Items:
        'Contracion with Rounded Shape (0.25ft Radius, AR= 0.4)  K= 0.17
        '-----------------------------------------------------

        If EXE_Mode = True Then On Error Resume Next
        ' The entry is built as description, tab, K text from LBL_LossK_AreaChanges, tab, and a
        ' fixed "1".
        Dim tstring As String
        Dim tshape As String

        'Store Shape as string
        '------------------------------------------
        If OPT_Shape_Abrupt.Checked = True Then
            ' The abrupt shape needs no angle. Any other choice takes its angle from the combo
            ' text.
            tshape = "Abrupt"
        Else
            ' The combo text is used verbatim. For example, "30" gives "Angle=30 deg.".
            tshape = "Angle=" & CMB_AreaChangeAngle.Text & " deg."
        End If


        'Add Item to List
        '-------------------------------------------
        If OPT_AreaChangeType_Cont_to_SmallArea.Checked = True Then
            ' Example: abrupt shape, ratio combo "0.4" and K label "0.5" give "Contraction to
            ' Smaller Area, Abrupt, AR=0.4", tab, "0.5", tab, "1", added with item code 1.
            tstring = "Contraction to Smaller Area, " & tshape & ", AR=" & CMB_AreaChangeAreaRatio.Text & vbTab & LBL_LossK_AreaChanges.Text & vbTab & "1"
            LST_PipeLosses.RENVEVIAListAdd(tstring, 1)
        Else
            ' The nested checks give each area-change type its own item code: 2 for expansion to
            ' pipe area, 3 for contraction to pipe area and 4 for expansion to a larger area. If
            ' no option is checked, nothing is added.
            If OPT_AreaChangeType_Exp_to_PipeArea.Checked = True Then
                tstring = "Expansion to Pipe Area, " & tshape & ", AR=" & CMB_AreaChangeAreaRatio.Text & vbTab & LBL_LossK_AreaChanges.Text & vbTab & "1"
                LST_PipeLosses.RENVEVIAListAdd(tstring, 2)
            Else
                If OPT_AreaChangeType_Cont_to_PipeArea.Checked = True Then
                    tstring = "Contraction to Pipe Area, " & tshape & ", AR=" & CMB_AreaChangeAreaRatio.Text & vbTab & LBL_LossK_AreaChanges.Text & vbTab & "1"
                    LST_PipeLosses.RENVEVIAListAdd(tstring, 3)
                Else
                    If OPT_AreaChangeType_Exp_to_LargerArea.Checked = True Then
                        tstring = "Expansion to Larger Area, " & tshape & ", AR=" & CMB_AreaChangeAreaRatio.Text & vbTab & LBL_LossK_AreaChanges.Text & vbTab & "1"
                        LST_PipeLosses.RENVEVIAListAdd(tstring, 4)
                    End If
                End If
            End If
        End If

        ' Recomputes the area-change total from the whole list into slot 0 of mvarTotalCatK and
        ' mvarCatCount, and shows it in LBL_TotalK_AreaChanges. This runs even when no item was
        ' added.
        CalcTotalKInList(LST_PipeLosses, LBL_TotalK_AreaChanges, mvarTotalCatK(0), mvarCatCount(0))


        ' Clears the selection so the list shows no highlighted item after the add.
        LST_PipeLosses.SelectedIndex = -1


    End Sub
#End Region


End Class
