' Drives one dialog used in three modes: print preview/special, copy graphic and export graphic.
' ShowPrint, ShowCopy and ShowFile record the mode in mvarFormUsageType, set the caption and
' enable, disable or preset controls from the primary window type and the active MDI child's
' numeric Tag; the recorded mode later picks the help topic. ShowCopy and ShowFile open the dialog
' modally themselves, while ShowPrint only configures it and relies on PrimaryWindow being set
' before the call. Print and Preview both run PrintSetup and close. Cancel, or losing activation
' while no print-format sub-dialog is open, sets Cancelled and closes.
#Region "Imports"
Option Strict Off
Imports System.Math
#End Region

Partial Friend Class PrintAdvanced_Form
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Held as Integer and exposed as PrimaryWindowEnum through PrimaryWindow; Option Strict Off
    ''' lets the two convert implicitly.
    ''' </summary>
    Private mvarPrimaryWindow As Integer 'GlobalDeclarations.PrimaryWindowEnum
    ''' <summary>
    ''' True only while the modal PrintFormat_Form is open, so the Deactivate handler does not treat
    ''' that child dialog taking focus as a cancel.
    ''' </summary>
    Private PrintFormatCall As Boolean
    ''' <summary>
    ''' Set to True only by the Cancel path, including the Deactivate handler, and reset to False on
    ''' Load.
    ''' </summary>
    Friend Cancelled As Boolean

    ''' <summary>
    ''' The three modes the Show methods choose between; BTN_Help_Click maps each to its own help
    ''' topic.
    ''' </summary>
    Private Enum formusageEnum
        formusagePrint = 0
        formusageCopy = 1
        formusageFile = 2
    End Enum

    Dim mvarFormUsageType As formusageEnum

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        ' Set before Close so Cancelled is already True by the time the form closes.
        Cancelled = True
        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Select Case mvarFormUsageType
            Case formusageEnum.formusagePrint
                Call HelpSource.HelpLinks(HelpSource.HelpEnum.Print_Preview_Special).OpenHelpFile()
            Case formusageEnum.formusageCopy
                Call HelpSource.HelpLinks(HelpSource.HelpEnum.Copy_Graphics).OpenHelpFile()
            Case formusageEnum.formusageFile
                Call HelpSource.HelpLinks(HelpSource.HelpEnum.Export_as_Picture).OpenHelpFile()
        End Select
    End Sub

    ''' <summary>
    ''' Preview and Print both run the same PrintSetup and then close, so the two buttons differ
    ''' only in the demo check on Print.
    ''' </summary>
    Private Sub BTN_Preview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Preview.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Call PrintSetup()
        Me.Close()
    End Sub

    Private Sub BTN_Print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Print.Click
        ' With DemoType 1, a message is shown and the dialog stays open; printing is skipped.
        If DemoType = 1 Then
            ShowMessage("You cannot print with Demo Option 1.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            Call PrintSetup()
            Me.Close()
        End If

    End Sub

    Private Sub BTN_PrintFormat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintFormat.Click
        Dim FormInstance As PrintFormat_Form

        ' Raised before ShowDialog, because the owner deactivates when the child opens, and
        ' cleared once the modal child returns.
        PrintFormatCall = True
        FormInstance = New PrintFormat_Form
        Call FormInstance.SetUpFormBeforeLoad()
        Call FormInstance.ShowDialog(Me)
        PrintFormatCall = False
    End Sub

    Private Sub CHK_Monochrome_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Monochrome.CheckStateChanged
        ' Monochrome forces black-and-white icons and locks out the workspace-colour option.
        ' Unchecking only re-enables that option and leaves black-and-white selected.
        If Me.CHK_Monochrome.CheckState = CheckState.Checked Then
            Me.OPT_PrintIcons_BlackAndWhite.Checked = True
            Me.OPT_PrintIcons_WorkspaceColor.Enabled = False
        Else
            Me.OPT_PrintIcons_WorkspaceColor.Enabled = True
        End If
    End Sub

    Private Sub CMB_Pages_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Pages.TextChanged
        ' Keeps the multiplier label in step with the page count. Text that converts to a value
        ' above zero, such as "3", gives "x 3"; anything else leaves just "x ".
        If CommonNumbers.CInteger(CMB_Pages.Text, False) > 0 Then
            LBL_Pages.Text = "x " & CMB_Pages.Text
        Else
            LBL_Pages.Text = "x "
        End If
    End Sub

    Private Sub CMB_Pages_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Pages.SelectedIndexChanged
        ' Picking from the list is routed through the text handler so the label refreshes the same
        ' way as when typing.
        CMB_Pages_TextChanged(CMB_Pages, New System.EventArgs())
    End Sub

    Private Sub PrintSpecialForm_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        ' Treats clicking away from the dialog as Cancel, unless the print-format sub-dialog
        ' caused the deactivation.
        If PrintFormatCall = False Then
            Call BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())
        End If
    End Sub
    Private Sub PrintSpecialForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Moves the modifier bits down to small numbers. For Ctrl+K, KeyData is Keys.K Or
        ' Keys.Control (&H4B Or &H20000), and dividing by &H10000 gives 2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then

        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens the same mode-specific help as the Help button.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub

    Private Sub PrintSpecialForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call SetFonts(Me)
        ' Reset on every load so that a reused instance does not report an earlier cancel.
        Cancelled = False
    End Sub
    Private Sub PrintSpecialForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub
    Friend Property PrimaryWindow() As GlobalDeclarations.PrimaryWindowEnum
        Get
            PrimaryWindow = mvarPrimaryWindow
        End Get
        Set(ByVal Value As GlobalDeclarations.PrimaryWindowEnum)
            mvarPrimaryWindow = Value
        End Set
    End Property

    Private Sub PrintSetup()
        Dim PrintForm As Print_Form
        Dim PageXString As String
        ' Reloads PrimaryWindow from the MDI frame at print time, replacing whatever the caller
        ' set before ShowPrint.
        PrimaryWindow = GlobalDeclarations.FORMMDI.PrimaryWindowActive
        PrintForm = New Print_Form

        Select Case PrimaryWindow
            Case GlobalDeclarations.PrimaryWindowEnum.WORKSPACE_WINDOW
                ' The workspace window prints through its own diagram, and none of this dialog's
                ' options are read here.
                Call GlobalDeclarations.FORMWorkspace.DiagramWS.Print()

            Case GlobalDeclarations.PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                ' The visual report path copies each checkbox state into the matching Print_Form
                ' property. A PrimaryWindow outside these two cases does nothing.
                If CHK_Monochrome.CheckState = CheckState.Unchecked Then
                    PrintForm.Monochrome = False
                Else
                    PrintForm.Monochrome = True
                End If
                If CHK_BackgroundPicture.CheckState = CheckState.Unchecked Then
                    PrintForm.PrintBackgroundPicture = False
                Else
                    PrintForm.PrintBackgroundPicture = True
                End If
                If Me.CHK_PrintGrid.CheckState = CheckState.Unchecked Then
                    PrintForm.PrintGrid = False
                Else
                    PrintForm.PrintGrid = True
                End If
                If CHK_Selected.CheckState = CheckState.Checked Then
                    PrintForm.PrintSelectedObjects = True
                Else
                    PrintForm.PrintSelectedObjects = False
                End If
                If CHK_Hidden.CheckState = CheckState.Checked Then
                    PrintForm.PrintHiddenObjects = True
                Else
                    PrintForm.PrintHiddenObjects = False
                End If
                PageXString = CMB_Pages.Text
                ' Page counts below 1, or text that does not convert, are reset to "1".
                If CommonNumbers.CInteger(PageXString, False) < 1 Then
                    CMB_Pages.Text = "1"
                End If
                If OPT_Type_FitToMultiple.Checked = True Then
                    ' Fit-to-multiple also forces the page count back to "1".
                    CMB_Pages.Text = "1"
                End If
                If CHK_Horizontal.CheckState = CheckState.Checked Then
                Else
                End If
                If CHK_Vertical.CheckState = CheckState.Checked Then
                Else
                End If
                If OPT_Type_FitToMultiple.Checked = True Or OPT_Type_FitOnOne.Checked = True Then
                Else
                End If

        End Select

    End Sub

    Friend Sub ShowPrint()

        ' Unlike ShowCopy and ShowFile, this method does not open the dialog, so the caller must
        ' show it afterwards. The Select below also reads PrimaryWindow, which must already be
        ' set.
        mvarFormUsageType = formusageEnum.formusagePrint
        PrintFormatCall = False
        Me.Text = "Print Preview/Special"
        CMB_Pages.BindStart()
        CMB_Pages.BindEnd()
        Dim ActiveFORM As System.Windows.Forms.Form
        ActiveFORM = FORMMDI.DockLayer.ActiveMDIChild

        ' Workspace and visual report windows keep the designer defaults. Any other window gets
        ' colour icons and normal layout, and the print and special frames are disabled.
        Select Case PrimaryWindow
            Case GlobalDeclarations.PrimaryWindowEnum.WORKSPACE_WINDOW
            Case GlobalDeclarations.PrimaryWindowEnum.VISUAL_REPORT_WINDOW
            Case Else
                OPT_PrintIcons_WorkspaceColor.Checked = True
                OPT_PrintIcons_BlackAndWhite.Enabled = False
                OPT_Type_Normal.Checked = True
                OPT_Type_FitToMultiple.Enabled = False
                OPT_Type_FitOnOne.Enabled = False
                Call EnableControlsInContainer(Me, FRA_Print, False, False, True)
                Call EnableControlsInContainer(Me, FRM_Special, False, False, True)
                ' The print-format button is shown only when the active child's Tag does not
                ' convert to 4.
                If CommonNumbers.CInteger(ActiveFORM.Tag, False) <> 4 Then
                    Me.BTN_PrintFormat.Visible = True
                End If

        End Select
        ' Only workspace windows get the selected-objects option enabled here.
        If PrimaryWindow = GlobalDeclarations.PrimaryWindowEnum.WORKSPACE_WINDOW Then
            Me.CHK_Selected.Enabled = True
        End If
        ActiveFORM = Nothing

    End Sub
    Friend Sub ShowCopy()
        Dim PrintSpecialForm As PrintAdvanced_Form
        mvarFormUsageType = formusageEnum.formusageCopy
        PrintFormatCall = False
        Me.Text = "Copy Graphic"
        CMB_Pages.BindStart()
        CMB_Pages.BindEnd()
        Dim ActiveFORM As System.Windows.Forms.Form

        ' Copy mode has no page options or orientation, so both frames are disabled and Print is
        ' relabelled OK.
        Call EnableControlsInContainer(Me, FRM_Options, False, False, True)
        Call EnableControlsInContainer(Me, FRM_Orientation, False, False, True)

        BTN_PrintFormat.Visible = False
        BTN_Preview.Enabled = False
        BTN_Print.Text = "OK"
        ActiveFORM = FORMMDI.DockLayer.ActiveMDIChild
        ' Tags other than 1 and 5 leave the selected-objects checkbox as the designer set it.
        Select Case CommonNumbers.CInteger(ActiveFORM.Tag, False)
            'TT diagram DiagramID = 1
            'hydgradeline DiagramID = 5
            Case 1
                ' In copy mode the selected-only option defaults to checked, which differs from
                ' ShowFile.
                Me.CHK_Selected.CheckState = CheckState.Checked
                Me.CHK_Selected.Enabled = True
            Case 5
                Me.CHK_Selected.CheckState = CheckState.Unchecked
                Me.CHK_Selected.Enabled = False
        End Select
        Me.CHK_Hidden.Enabled = True
        CHK_Selected.Text = "Only Copy &Selected Pipes and Junctions"
        ' The background option is enabled and checked only when the workspace has a background
        ' picture.
        CHK_BackgroundPicture.Enabled = FORMWorkspace.BackgroundPictureExists
        If FORMWorkspace.BackgroundPictureExists = True Then
            CHK_BackgroundPicture.CheckState = CheckState.Checked
        Else
            CHK_BackgroundPicture.CheckState = CheckState.Unchecked
        End If
        ' The grid is never included in a copied or exported graphic.
        CHK_PrintGrid.Enabled = False
        CHK_PrintGrid.CheckState = CheckState.Unchecked
        ActiveFORM = Nothing
        PrintSpecialForm = Me
        ' Opened modally with no owner, so this call returns only after the dialog closes.
        Call PrintSpecialForm.ShowDialog()
    End Sub

    Friend Sub ShowFile()
        Dim PrintSpecialForm As PrintAdvanced_Form
        mvarFormUsageType = formusageEnum.formusageFile
        PrintFormatCall = False
        Me.Text = "Export Graphic"
        CMB_Pages.BindStart()
        CMB_Pages.BindEnd()
        Dim ActiveFORM As System.Windows.Forms.Form

        Call EnableControlsInContainer(Me, FRM_Options, False, False, True)
        Call EnableControlsInContainer(Me, FRM_Orientation, False, False, True)

        BTN_PrintFormat.Visible = False
        BTN_Preview.Enabled = False
        BTN_Print.Text = "OK"
        ActiveFORM = FORMMDI.DockLayer.ActiveMDIChild
        ' Mirrors ShowCopy, except that with Tag 1 the selected-only option starts unchecked.
        Select Case CommonNumbers.CInteger(ActiveFORM.Tag, False)
            'TT diagram DiagramID = 1
            Case 1
                Me.CHK_Selected.CheckState = CheckState.Unchecked
                Me.CHK_Selected.Enabled = True
                'hydgradeline DiagramID = 5
            Case 5
                Me.CHK_Selected.CheckState = CheckState.Unchecked
                Me.CHK_Selected.Enabled = False
        End Select
        Me.CHK_Hidden.Enabled = True
        CHK_Selected.Text = "Only Save &Selected Pipes and Junctions"
        CHK_BackgroundPicture.Enabled = FORMWorkspace.BackgroundPictureExists
        If FORMWorkspace.BackgroundPictureExists = True Then
            CHK_BackgroundPicture.CheckState = CheckState.Checked
        Else
            CHK_BackgroundPicture.CheckState = CheckState.Unchecked
        End If
        CHK_PrintGrid.Enabled = False
        CHK_PrintGrid.CheckState = CheckState.Unchecked
        ActiveFORM = Nothing
        PrintSpecialForm = Me
        Call PrintSpecialForm.ShowDialog()
    End Sub

    Private Sub OPT_Orient_Portrait_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Orient_Portrait.CheckedChanged
        ' Swaps the orientation preview picture so that only the selected orientation is shown.
        IMG_imgOrient_Portrait.Visible = True
        IMG_imgOrient_Landscape.Visible = False
    End Sub

    Private Sub OPT_Orient_Landscape_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Orient_Landscape.CheckedChanged
        IMG_imgOrient_Landscape.Visible = True
        IMG_imgOrient_Portrait.Visible = False
    End Sub

    ''' <summary>
    ''' After this handler runs, the pages combo is enabled and both horizontal and vertical options
    ''' are disabled.
    ''' </summary>
    Private Sub OPT_Type_FitOnOne_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_FitOnOne.CheckedChanged
        Me.CHK_Horizontal.Enabled = False
        Me.CHK_Vertical.Enabled = False
        Me.CMB_Pages.Enabled = False
        Me.CMB_Pages.Enabled = True
    End Sub

    ''' <summary>
    ''' After this handler runs, the horizontal and vertical options are enabled and the pages combo
    ''' is disabled.
    ''' </summary>
    Private Sub OPT_Type_FitToMultiple_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_FitToMultiple.CheckedChanged
        Me.CHK_Horizontal.Enabled = False
        Me.CHK_Vertical.Enabled = False
        Me.CMB_Pages.Enabled = False
        Me.CHK_Horizontal.Enabled = True
        Me.CHK_Vertical.Enabled = True
    End Sub

    Private Sub OPT_Type_Normal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_Normal.CheckedChanged
        ' Normal layout disables every scaling control and also clears the horizontal and vertical
        ' choices.
        Me.CHK_Horizontal.Enabled = False
        Me.CHK_Vertical.Enabled = False
        Me.CMB_Pages.Enabled = False
        Me.CHK_Horizontal.CheckState = CheckState.Unchecked
        Me.CHK_Vertical.CheckState = CheckState.Unchecked
    End Sub


End Class
