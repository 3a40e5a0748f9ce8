' Lets the user edit a private copy of solution control data, validate the relaxation inputs, and
' commit or save the edits. The constructor fills SolutionMethodData from the caller's object, and
' the button handlers reload defaults, move the edited values out, or write them as user defaults.
' The two Leave validators and the OK handler share CloseFormFlag: a failed range check clears it,
' which stops the OK handler from committing. A failed check also sets ValidationWarningShowing,
' which makes the tab control refuse the next page change.
Option Strict Off
Option Explicit On

Imports CodeBase.Common_NumericUpDownControlArray
Imports CodeBase.Constants
Imports CodeBase.MathFunctions
Imports CodeBase.UnitConversions
Imports CodeBase.GraphicsSupport
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Text
Imports CodeBase.AnalysisSetup

Partial Friend Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents LBL_AdvParams As System.Windows.Forms.Label
    Public WithEvents GRD_AdvancedParams As RENVEVIAGrid
    Public WithEvents BTN_AdvUserDefault As System.Windows.Forms.Button
    Public WithEvents LBL_NumericalInfo As System.Windows.Forms.Label
    Public WithEvents BTN_AdvSetAsDefault As System.Windows.Forms.Button
    Public WithEvents LBL_Description As System.Windows.Forms.Label
    Public WithEvents BTN_AdvDefaults As System.Windows.Forms.Button
    Public WithEvents LBL_SSPulRelTol As System.Windows.Forms.Label
    Public WithEvents TXT_NumSegments As System.Windows.Forms.TextBox
    Public WithEvents OPT_Recommended As System.Windows.Forms.RadioButton
    Public WithEvents OPT_UserSpecified As System.Windows.Forms.RadioButton
    Public WithEvents CMB_MethodType As RENVEVIAComboBox
    Public WithEvents LBL_Method As System.Windows.Forms.Label


    ''' <summary>
    ''' Set by the relaxation Leave handlers when CheckParameterMagnitude cancels.
    ''' SSTab_SelectedPageChanging reads it and clears it, so it blocks only one tab change, keeping
    ''' the user on the page with the bad value.
    ''' </summary>
    Private ValidationWarningShowing As Boolean = False



    Friend Sub New(SolutionMethodDataIn As AnalysisSetup.SolutionControlData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' The solution control form is the only one that should use this control otherwise any
        ' changes made on another form to the control's properties will carry over and affect
        ' the solution control's dialog window.
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ' A fresh instance is filled with CopyMeFrom across every section in the group, so the
        ' handlers below work on this object and not on SolutionMethodDataIn.
        SolutionMethodData = New CodeBase.AnalysisSetup.SolutionControlData
        SolutionMethodData.CopyMeFrom(SolutionMethodDataIn, Section.ALL_SECTIONS_IN_GROUP)

    End Sub

    ''' <summary>
    ''' Runs on Disposed, not on form closing. Any exception from DisposeControls is swallowed, so
    ''' disposal always finishes.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try

            'Clean Up

            CommonControls.DisposeControls(Me)


        Catch ex As Exception

        End Try
    End Sub

    Friend Property Cancelled() As Boolean
        Get
            Return mvarCancelled
        End Get
        Set(value As Boolean)
            mvarCancelled = value
        End Set
    End Property

    Friend Property CalledFromMenu() As Boolean
        Get
            Return mvarCalledFromMenu
        End Get
        Set(value As Boolean)
            mvarCalledFromMenu = value
        End Set
    End Property

#Region "Button EventProcs"

    ''' <summary>
    ''' Captures SolutionCtrlInfo first, then loads the preference defaults into it and refills the
    ''' controls while those defaults are in place. It then assigns the captured value back, so only
    ''' the preference options shown on screen reflect the defaults.
    ''' </summary>
    Private Sub BTN_AppDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AppDefaults.Click

        Dim solutionData As ComponentData.SolutionInfo


        ' Errors are suppressed only in EXE_Mode; otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        'Save the solution control info, since we only want to change the preference
        'options and not solution control settings
        solutionData = SolutionMethodData.SolutionCtrlInfo

        Call ComponentData.LoadSolutionCtrlPrefDefaults(SolutionMethodData.SolutionCtrlInfo)

        Load_SolutionData()

        SolutionMethodData.SolutionCtrlInfo = solutionData


    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Cancelled = True

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Solution_Control).OpenHelpFile()

    End Sub

    ''' <summary>
    ''' Commits only when DataOnCloseOK succeeds and CloseFormFlag is still True. A Leave validator
    ''' that rejected a value leaves CloseFormFlag False, so nothing is transferred. When opened
    ''' from the menu, the user can still cancel while output windows are cleared.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim DoCloseOK As Boolean
        Dim Cancel As Boolean

        'This is called when the user clicks the OK button on the Form

        'This checks and transfers local Advanced tab form information into ComponentData.theTrans
        DoCloseOK = DataOnCloseOK()
        Cursor.Current = Cursors.Default
        ' CloseFormFlag is cleared by the relaxation Leave handlers after a failed range check,
        ' which vetoes the commit even if DataOnCloseOK passed.
        If CloseFormFlag = False Then DoCloseOK = False
        If DoCloseOK Then

            If CalledFromMenu Then
                ' ClearOutputWindows reports refusal through the ByRef Cancel argument. Exiting
                ' here happens before TransferSolutionData, so the stored data stays unchanged.
                ClearOutputWindows(False, True, True, Cancel, True)
                If Cancel Then Exit Sub
            End If

            ' Store the local solution control data into componentData.theTrans
            Call TransferSolutionData(SolutionControlDataBlock.All)

            'Refresh the General Tree Structure. If this called by the Model Data Form
            'call FillGeneralList from ModelData else let MakeDirty know to update the tree
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
                ' The tree is rebuilt directly only while the model data window is active.
                ' Otherwise WorkspaceChangeFlag defers the update.
                FillGeneralList()
            Else
                WorkspaceChangeFlag = True
            End If

            ' Marks the model as unsaved but uses the enum value that keeps existing output.
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput    'AFTR-75


            Cursor.Current = Cursors.Default

        End If
    End Sub

    Private Sub BTN_SameAsParent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        Dim mnu As System.Windows.Forms.ContextMenuStrip

        mnu = cmData
        ' Opens the cmData menu at x 0 and y equal to the button height, so it drops down just
        ' under the clicked button.
        mnu.Show(eventSender, 0, CType(eventSender, Button).Height)
        mnu = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Cancelling here keeps the current page after a validation warning. Resetting the flag lets
    ''' the following page change go through.
    ''' </summary>
    Private Sub SSTab_SelectedPageChanging(sender As Object, e As DevExpress.XtraTab.TabPageChangingEventArgs)

        If ValidationWarningShowing Then
            e.Cancel = True
            ValidationWarningShowing = False
        End If

    End Sub

#Region "TextBox EventProcs"

    Private Sub TXT_FlowRelaxation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_FlowRelaxation.Leave
        Dim Cancel As Boolean


        ' This CSingle takes three arguments, so it is not the single-argument VB conversion
        ' function. Example: "0.005" is above 0 and below 0.009999, so the prompt shows. Answering
        ' No replaces it with "0.01" and selects the text, while Yes goes on to the 0–1 range
        ' check. "0.01" itself sits just above the bound and is not prompted, and "0" skips the
        ' prompt and goes straight to the range check.
        If CSingle(TXT_FlowRelaxation.Text, False, False) > 0 And CSingle(TXT_FlowRelaxation.Text, False, False) < 0.009999 Then
            'S26580 - Appears the warning is not in the correct order.
            Dim MsgText As New StringBuilder
            MsgText.Append("The Flow Rate Relaxation of ").Append(TXT_FlowRelaxation.Text).Append(" is less than the recommended minimum value of 0.01. Are you sure you want to use ").Append(TXT_FlowRelaxation.Text).AppendLine("?")
            If ShowMessage(MsgText, DialogType.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.No Then
                TXT_FlowRelaxation.Text = "0.01"
                TXT_FlowRelaxation.SelectionStart = 0
                TXT_FlowRelaxation.SelectionLength = TXT_FlowRelaxation.Text.Length
                If TXT_FlowRelaxation.Enabled = True And TXT_FlowRelaxation.Visible = True Then TXT_FlowRelaxation.Focus()
            Else
                ' The bounds are inclusive, 0 ≤ value ≤ 1. If the value fails, Cancel comes back
                ' True and the form is kept from closing.
                CheckParameterMagnitude(TXT_FlowRelaxation, "Relaxation", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel, False, True, "")
                If Cancel Then
                    CloseFormFlag = False
                    ValidationWarningShowing = True
                    TXT_FlowRelaxation.Focus()
                End If
            End If





        Else
            ' Values outside the low-value prompt band, including 0 and anything above 1, get only
            ' the range check.
            CheckParameterMagnitude(TXT_FlowRelaxation, "Relaxation", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel, False, True, "")
            If Cancel Then
                CloseFormFlag = False
                ValidationWarningShowing = True
                TXT_FlowRelaxation.Focus()
            End If
        End If


    End Sub

    Private Sub TXT_PressureRelaxation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_PressureRelaxation.Leave
        Dim Cancel As Boolean


        ' Any value other than exactly 0.5 or 1 prompts. Example: "0.7" shows the warning, No
        ' resets it to "0.5", and Yes still has to pass the 0–1 range check below.
        If CSingle(TXT_PressureRelaxation.Text, False, False) <> 0.5 And CSingle(TXT_PressureRelaxation.Text, False, False) <> 1 Then

            'S-104135
            Dim MsgText As New StringBuilder
            MsgText.Append("The Pressure Relaxation of ").Append(TXT_PressureRelaxation.Text).Append(" is not equal to either of the two recommended values of 0.5 or 1. This will likely cause the model to not converge. Are you sure you want to use ").Append(TXT_PressureRelaxation.Text).AppendLine("?")
            If ShowMessage(MsgText, DialogType.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.No Then

                TXT_PressureRelaxation.Text = "0.5"
                TXT_PressureRelaxation.SelectionStart = 0
                TXT_PressureRelaxation.SelectionLength = TXT_PressureRelaxation.Text.Length
                If TXT_PressureRelaxation.Enabled = True And TXT_PressureRelaxation.Visible = True Then TXT_PressureRelaxation.Focus()
            Else
                CheckParameterMagnitude(TXT_PressureRelaxation, "Relaxation", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel, False, True, "")
                If Cancel Then
                    CloseFormFlag = False
                    ValidationWarningShowing = True
                    TXT_PressureRelaxation.Focus()
                End If
            End If


        Else
            ' Reached only for 0.5 or 1, both inside the range, so this check normally passes.
            CheckParameterMagnitude(TXT_PressureRelaxation, "Relaxation", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel, False, True, "")
            If Cancel Then
                CloseFormFlag = False
                ValidationWarningShowing = True
                TXT_FlowRelaxation.Focus()
            End If
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Asks for confirmation, then commits the current control values and pushes them to external
    ''' objects for the SolutionMethod section. It then writes them to the INI file as the new user
    ''' defaults and finally restores the captured SolutionCtrlInfo.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefault.Click


        Dim solutionDataInfo As ComponentData.SolutionInfo

        Try

            Dim ResponseMB As DialogResult
            ResponseMB = ShowMessage("Setting current window solution control preferences as the default will erase all previous user default settings. Are you sure you want to change the user defaults?", DialogType.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2, Nothing, Nothing)

            ' Declining returns before any data is transferred or written.
            If ResponseMB = Windows.Forms.DialogResult.No Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            'Save the solution control info, since we only want to change the preference
            'options and not solution control settings
            solutionDataInfo = SolutionMethodData.SolutionCtrlInfo

            'Convert current layout solution control values to componentData.theTrans values
            Call TransferSolutionData(SolutionControlDataBlock.All)
            'Move Solution Data to Solution Control Form, Preferences to Options Form, Advanced Settings to Project and Solvers to SYSCAD
            Call SolutionMethodData.TransferDataToExternalObjects(Section.SolutionMethod)

            'now write the new defaults to the INI file
            Call Write_INI_SolutionPreferences()
            ' Assigns back the SolutionCtrlInfo captured before the transfer, mirroring
            ' BTN_AppDefaults_Click.
            SolutionMethodData.SolutionCtrlInfo = solutionDataInfo

            Cursor.Current = Cursors.Default

        Catch ex As System.Exception
            ' Every failure in the sequence is reported to the user and not rethrown.
            ShowMessage(ex, Me, "")
        End Try

    End Sub

End Class
