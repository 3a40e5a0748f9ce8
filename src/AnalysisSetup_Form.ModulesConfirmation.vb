' Before analysis setup changes are applied, this code asks the user to confirm deactivating any
' module whose token was checked out in the initial data but is no longer checked out in the
' working data. The confirmation text is built from localized strings, and its wording and default
' button depend on whether the model has any pipes or junctions. Once confirmed, a change in the
' module data rebuilds output parameters, updates the current scenario and writes its output data.
' The rest of the class refreshes accordion section status, places the same-as-parent popup menu
' and flashes highlighted sections on a timer.
Imports System.Text
Imports DevExpress.XtraBars.Navigation

Partial Public Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Of these codes, only GSC, XTS and ANS have their tokens compared in ModulesConfirmation; PFA
    ''' and SSL are not checked there.
    ''' </summary>
    Private Enum ModuleEnum
        GSC = 0
        XTS = 1
        ANS = 2
        PFA = 3
        SSL = 4
    End Enum


    Private Enum application
        Fathom = 0
        Arrow = 1
        Impulse = 2
        xStream = 3
        Everything = 4
    End Enum

    ''' <summary>
    ''' Returns False only when the user answers No to a deactivation prompt, which leaves the
    ''' module and scenario data untouched; every other path returns True.
    ''' </summary>
    Private Function ModulesConfirmation() As Boolean
        Dim DeactivateModulesReply As Integer
        Dim strMessage As New StringBuilder
        Dim NewMsg As String
        If EXE_Mode Then On Error Resume Next
        'If a token is available then the module is either activated already or if it is available we want it.
        'This is only true if the initial data is is Copy Pro is check out the working DB needs to end up checked out.
        If InitialAnalysisData.ModulesData.GSCToken = copyproStateEnum.copyproStateCheckedOut And
            WorkingAnalysisData.ModulesData.GSCToken <> copyproStateEnum.copyproStateCheckedOut Then
            strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "GSC", "", "", "", "", "", ""))
        End If
        If InitialAnalysisData.ModulesData.XTSToken = copyproStateEnum.copyproStateCheckedOut And
            WorkingAnalysisData.ModulesData.XTSToken <> copyproStateEnum.copyproStateCheckedOut Then
            strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "XTS", "", "", "", "", "", ""))
        End If
        If InitialAnalysisData.ModulesData.ANSToken = copyproStateEnum.copyproStateCheckedOut And
            WorkingAnalysisData.ModulesData.ANSToken <> copyproStateEnum.copyproStateCheckedOut Then
            strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "ANS", "", "", "", "", "", ""))
        End If

        ' The builder is non-empty only if at least one of the three token checks above found a
        ' module that lost its checkout, so no prompt is shown when nothing is being deactivated.
        If Not String.IsNullOrEmpty(strMessage.ToString) Then 'Message from above returned some confirmation form is needed

            If MaxPipeIndex = 0 And MaxJctIndex = 0 Then  'no network, do not need to be worried about active modules or lose data
                NewMsg = strMessage.ToString
                strMessage.Clear()
                strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The following modules were in use and now are being deactivated:", "", "", "", "", "", ""))
                strMessage.AppendLine()
                strMessage.AppendLine(NewMsg)
                strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Are you sure you want to deactivate these modules?", "", "", "", "", "", ""))
                ' With a YesNo box, Button1 makes Yes the default, because an empty network has no
                ' module data to lose.
                DeactivateModulesReply = ShowMessage(strMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
                If DeactivateModulesReply = MsgBoxResult.No Then Return False

            Else

                NewMsg = strMessage.ToString
                strMessage.Clear()

                strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The following modules were in use and now are being deactivated:", "", "", "", "", "", ""))
                strMessage.AppendLine()
                strMessage.AppendLine(NewMsg)

                strMessage.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Any data in this model (including data in other scenarios) associated with these modules may be lost if you continue.", "", "", "", "", "", ""))
                strMessage.Append(" ")
                strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Are you sure you want to deactivate these modules and possibly lose data?", "", "", "", "", "", ""))
                strMessage.AppendLine()
                strMessage.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you are not sure it is highly recommended you select 'No'.", "", "", "", "", "", ""))
                ' Button2 makes No the default here, so pressing Enter keeps the modules when
                ' network data could be lost.
                DeactivateModulesReply = ShowMessage(strMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing)

                If DeactivateModulesReply = MsgBoxResult.No Then Return False

            End If

        End If

        ' This compares every section in the group, so the scenario and output refresh below runs
        ' after an accepted deactivation and after any other module change, but not when nothing
        ' changed.
        If Not InitialAnalysisData.ModulesData.IsEquivalentTo(WorkingAnalysisData.ModulesData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP) Then
            'Output Data
            SetUpOutputParamObjects()

            ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).UpdateScenario(True, True, False)
            ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).UpdateCurrentScenarioOutputData(False)

            ' Temporary fix for save & exit from Analysis Properties. 
            ' This will send the ModData to Read Mod to correct Geo Dist errors. (TFS 11878)
            ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SendDataToReadMod(1) 'modData 1 = io LoadData
            'Write modData to Config file
            FileIO_Mod.BuildOutputData(ScenarioMgr.CurrentNumber, OutputData, "")

        End If

        Return True
    End Function

    ''' <summary>
    ''' The accordion Tag holds the element currently shown, and a top-level element with no
    ''' OwnerElement is skipped, so only child sections and their parent groups get their status
    ''' updated.
    ''' </summary>
    Friend Sub UpdateCurrentSectionStatus()
        Dim CurrentSection As AccordionControlElement
        CurrentSection = CType(AccordionControl.Tag, AccordionControlElement)

        If CurrentSection.OwnerElement IsNot Nothing Then
            UpdateSectionStatus(CurrentSection)
            UpdateGroupStatus(CurrentSection.OwnerElement)
        End If

    End Sub

    Private Sub RestoreGroupFluidData(GroupIndex As Integer, GroupFluid As GroupFluidData)

    End Sub

    Friend Sub UpdateFileSizeEstimation()
    End Sub

    Private Sub BTN_SameAsParent_Click(sender As Object, e As EventArgs) Handles BTN_SameAsParent.Click

        ' The menu point is the form's position plus the button's and footer's offsets, nudged 9
        ' pixels right and 30 down; for example, Left 100 and button Left 20 give an x of 129.
        Dim MenuLocation As New Drawing.Point(Me.Left + BTN_SameAsParent.Left + 9, Me.Top + PNL_Footer.Top + BTN_SameAsParent.Bottom + 30)

        Me.mSameAsParent.Show(MenuLocation)

    End Sub

    ''' <summary>
    ''' Holds one group's fluid settings: its index, fluid type and name, and the pressure and
    ''' temperature, each with its units.
    ''' </summary>
    Friend Class GroupFluidData
        Friend GroupIndex As Integer
        Friend FluidType As Integer
        Friend FluidName As String
        Friend FluidPressure As Single
        Friend FluidPressureUnits As String
        Friend FluidTemperature As Single
        Friend FluidTemperatureUnits As String
        Friend Sub CopyFluidDataFrom(ByVal GroupIndexIn As Integer)
            With ComponentData.WkspGroups(GroupIndexIn)

            End With

        End Sub

    End Class


    ''' <summary>
    ''' Each tick alternates the highlight colour: odd ticks set Control and even ticks set Info. On
    ''' the eighth tick EndHighlight is called, and Ascending keeps its tick-7 value of False, so
    ''' the sections end on Control.
    ''' </summary>
    Private Async Sub TIM_Highlight_Tick(sender As Object, e As EventArgs) Handles TIM_Highlight.Tick
        NumTicksElapsed = NumTicksElapsed + 1
        If NumTicksElapsed >= 8 Then
            EndHighlight()
        ElseIf NumTicksElapsed Mod 2 = 0 Then
            Ascending = True
        Else
            Ascending = False
        End If

        Dim ColorToBeSet As Color = If(Ascending, System.Drawing.SystemColors.Info, SystemColors.Control)
        ' Only sections mapped to True in HighlightSection are recoloured, so entries set to False
        ' keep their current background.
        For Each objSctn As AccordionControlElement In HighlightSection.Keys
            If HighlightSection(objSctn) Then
                objSctn.Appearance.Normal.BackColor = ColorToBeSet
            End If
        Next
    End Sub

End Class
