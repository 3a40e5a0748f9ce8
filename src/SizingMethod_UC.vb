''' <summary>
''' Lets the user choose whether sizing works on continuous or discrete variables and which search
''' method to use, storing both choices in the shared OptimizationData object. On load,
''' Load_OptimizationData reads the stored level and method, sets the radio buttons and calls
''' LoadOptMethods to fill and select the method lists, while LoadFlag stops the change handlers
''' from writing back or flagging the model as changed. After load, the handlers for the main list,
''' the initial-continuous list and the start-with-continuous checkbox write OptimizationData.Method
''' and call FORMSizingPanel.SetModelSaveFlag. NumExpectedMethods holds how many entries the main
''' list should have, and LoadOptMethods checks it before adding items. An embedded advanced-options
''' control sits in a collapsible nav bar group whose nested heights switch between a simple size
''' and an expanded size.
''' </summary>
Friend Class SizingMethod_UC
    Inherits System.Windows.Forms.UserControl
    Private LoadFlag As Boolean
    Private PanelIsExpanded As Boolean
    Private AdvancedControlsUC As New SizingMethodAdvancedOptions_UC
    Private ShowOnlyCommonMethods As Boolean = False
    Private NumExpectedMethods As Integer = 0
    Friend Sub MethodFilterTypeChanged(ShowOnlyCommon As Boolean)
        ' This count is taken before ShowOnlyCommonMethods changes, so it matches the entries
        ' already in the list under the old filter, which is what LoadOptMethods compares the list
        ' count against.
        NumExpectedMethods = GetNumExpectedMethods()
        ShowOnlyCommonMethods = ShowOnlyCommon
        LoadOptMethods()
    End Sub
    ''' <summary>
    ''' Counts the entries LoadOptMethods adds for the current level and filter. Discrete adds GA,
    ''' MMFD, SLP, SQP and SU, giving 5, or 4 without SLP when only common methods are shown.
    ''' Continuous gives 4, or 3. With neither option checked it returns 0.
    ''' </summary>
    Private Function GetNumExpectedMethods() As Integer
        If OPT_Discrete.Checked Then
            If ShowOnlyCommonMethods = True Then Return 4
            Return 5
        ElseIf OPT_Continuous.Checked Then
            If ShowOnlyCommonMethods = True Then Return 3
            Return 4
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' When expanded, the sizes nest from the inside out: the advanced control is 1150, and the
    ''' group client and the panel are each 1200. When collapsed, the smaller sizes from
    ''' SetSimpleNavBarHeight are used.
    ''' </summary>
    Friend Sub AdvancedParamsExpandedOrContracted(Expanded As Boolean)
        If Expanded = True Then
            AdvancedControlsUC.Height = 1150
            SizingControlParametersControl.Groups(0).GroupClientHeight = 1200
            PNL_Advanced.Height = 1200
        Else
            SetSimpleNavBarHeight()
        End If
    End Sub
    ''' <summary>
    ''' Adds the method entries for the current level, then selects the entry that best matches the
    ''' stored method. The lists' selection handlers can run during this work.
    ''' </summary>
    Private Sub LoadOptMethods()
        ' In EXE mode any runtime error in this routine is skipped, and execution continues at the
        ' next statement.
        If EXE_Mode Then On Error Resume Next
        ' The method is captured before the lists are touched, because selection changes can
        ' rewrite OptimizationData.Method through the handlers below.
        Dim CurrentMethod As optMethodEnum = OptimizationData.Method
        ' The secondary list starts disabled with no selection. It is enabled only by the checkbox
        ' handler or by Load_OptimizationData.
        LST_InitialContinuousMethod.Enabled = False
        LST_InitialContinuousMethod.ClearSelected()
        ' Items are added only when the list is empty or its count equals NumExpectedMethods.
        ' Otherwise the list is left as it is and only the selection step below runs.
        If ((LST_OptimizationMethod.Items.Count = 0) Or (LST_OptimizationMethod.Items.Count = NumExpectedMethods)) AndAlso OPT_Continuous.Checked Then
            'Note this only gets hit if discrete not checked
            LST_OptimizationMethod.BindStart()
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodMMFD, False) & " (MMFD)", optMethodEnum.optMethodMMFD)
            If ShowOnlyCommonMethods = False Then LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodSLP, False) & " (SLP)", optMethodEnum.optMethodSLP)
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodSQP, False) & " (SQP)", optMethodEnum.optMethodSQP)
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodPenalty, False) & " (SU)", optMethodEnum.optMethodPenalty)
            LST_OptimizationMethod.BindEnd()
        ElseIf ((LST_OptimizationMethod.Items.Count = 0) Or (LST_OptimizationMethod.Items.Count = NumExpectedMethods)) AndAlso OPT_Discrete.Checked Then
            LST_OptimizationMethod.BindStart()
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodGA, False) & " (GA)", optMethodEnum.optMethodGA)
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodMMFD, False) & " (MMFD)", optMethodEnum.optMethodMMFD)
            If ShowOnlyCommonMethods = False Then LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodSLP, False) & " (SLP)", optMethodEnum.optMethodSLP)
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodSQP, False) & " (SQP)", optMethodEnum.optMethodSQP)
            LST_OptimizationMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodPenalty, False) & " (SU)", optMethodEnum.optMethodPenalty)
            LST_OptimizationMethod.BindEnd()
            ' The secondary list is filled only once, when empty. Its text shows the continuous
            ' method names, but its values are the GA-with-continuous variants. For example, the
            ' SU entry carries optMethodGAWithContinuousMPM.
            If LST_InitialContinuousMethod.Items.Count = 0 Then
                LST_InitialContinuousMethod.BindStart()
                LST_InitialContinuousMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodMMFD, False) & " (MMFD)", optMethodEnum.optMethodGAWithContinuousMMFD)
                If ShowOnlyCommonMethods = False Then LST_InitialContinuousMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodSLP, False) & " (SLP)", optMethodEnum.optMethodGAWithContinuousSLP)
                LST_InitialContinuousMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodSQP, False) & " (SQP)", optMethodEnum.optMethodGAWithContinuousSQP)
                LST_InitialContinuousMethod.RENVEVIAListAdd(GetOptimizationMethodText(optMethodEnum.optMethodPenalty, False) & " (SU)", optMethodEnum.optMethodGAWithContinuousMPM)
                LST_InitialContinuousMethod.BindEnd()
            End If
        End If

        ' Maps the captured method onto the lists now available. For example, a stored GA with
        ' Continuous checked and the checkbox clear selects MMFD, because the continuous list has
        ' no GA. A stored GA-with-continuous variant with Discrete checked and the checkbox
        ' checked selects GA in the main list and the variant in the secondary list.
        Select Case CurrentMethod
            Case optMethodEnum.optMethodGA
                If OPT_Discrete.Checked = False AndAlso CHK_StartWithContinuous.Checked = False Then
                    LST_OptimizationMethod.RENVEVIAListSetSelectedItem(optMethodEnum.optMethodMMFD, True)
                Else
                    LST_OptimizationMethod.RENVEVIAListSetSelectedItem(CurrentMethod, True)
                End If
            Case optMethodEnum.optMethodGAWithContinuousMMFD, optMethodEnum.optMethodGAWithContinuousSQP, optMethodEnum.optMethodGAWithContinuousSLP, optMethodEnum.optMethodGAWithContinuousMPM
                If OPT_Discrete.Checked = False Then
                    LST_OptimizationMethod.RENVEVIAListSetSelectedItem(optMethodEnum.optMethodMMFD, True)
                Else
                    If CHK_StartWithContinuous.Checked Then
                        LST_OptimizationMethod.RENVEVIAListSetSelectedItem(optMethodEnum.optMethodGA, True)
                        LST_InitialContinuousMethod.RENVEVIAListSetSelectedItem(CurrentMethod, True)
                    Else
                        LST_OptimizationMethod.RENVEVIAListSetSelectedItem(optMethodEnum.optMethodGA, True)
                    End If
                End If
            Case Else
                LST_OptimizationMethod.RENVEVIAListSetSelectedItem(CurrentMethod, True)
        End Select
        ' The count is recomputed so that it matches the list just built for the current level and
        ' filter, ready for the next comparison.
        AdvancedControlsUC.ArrangeAdvancedOptionControls()
        NumExpectedMethods = GetNumExpectedMethods()
    End Sub
    Private Sub BTN_SaveAsDefaults_Click_DEAD(sender As Object, e As EventArgs)

    End Sub
    
    Private Sub BTN_RecallDefault_Click_DEAD(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Restores the panel from OptimizationData. It is called only from the Load handler, so
    ''' LoadFlag is already set.
    ''' </summary>
    Private Sub Load_OptimizationData()
        If EXE_Mode Then On Error Resume Next
        ' The filter flag must be read before the count, because GetNumExpectedMethods depends on
        ' it.
        ShowOnlyCommonMethods = OptimizationData.ShowOnlyCommonSizingMethods : NumExpectedMethods = GetNumExpectedMethods()
        Select Case OptimizationData.OptimizeLevel
            ' The constrained and unconstrained continuous levels leave the radio buttons
            ' unchanged.
            Case optLevelEnum.optLevelContinuousConstrained, optLevelEnum.optLevelContinuousUnconstrained
            Case optLevelEnum.optlevelContinous
                ' Setting Checked raises CheckedChanged when the value actually changes. That
                ' handler also runs LoadOptMethods, and it skips SetModelSaveFlag because LoadFlag
                ' is set.
                OPT_Continuous.Checked = True
                OptimizationData.OptLevelIsDiscrete = False
            Case optLevelEnum.optLevelDiscrete
                OPT_Discrete.Checked = True
                OptimizationData.OptLevelIsDiscrete = True
        End Select
        LoadOptMethods()
        ' Places BTN_SuggestMethod 10 below the lowest visible list and sizes the frame to end 10
        ' below the button.
        Select Case OptimizationData.Method
            Case optMethodEnum.optMethodGA
                LST_OptimizationMethod.RENVEVIAListSetSelectedItem(OptimizationData.Method, True)
                BTN_SuggestMethod.Top = LST_InitialContinuousMethod.Bottom + 10
                FRM_SearchMethod.Height = BTN_SuggestMethod.Bottom + 10
            Case optMethodEnum.optMethodGAWithContinuousMMFD, optMethodEnum.optMethodGAWithContinuousSQP, optMethodEnum.optMethodGAWithContinuousSLP, optMethodEnum.optMethodGAWithContinuousMPM
                LST_OptimizationMethod.RENVEVIAListSetSelectedItem(optMethodEnum.optMethodGA, True)
                ' The checkbox handler exits early while LoadFlag is set, so the secondary list is
                ' enabled, shown and selected explicitly here.
                CHK_StartWithContinuous.Visible = True
                CHK_StartWithContinuous.Checked = True
                LST_InitialContinuousMethod.Enabled = True
                LST_InitialContinuousMethod.Visible = True
                LST_InitialContinuousMethod.RENVEVIAListSetSelectedItem(OptimizationData.Method, True)
                BTN_SuggestMethod.Top = LST_InitialContinuousMethod.Bottom + 10
                FRM_SearchMethod.Height = BTN_SuggestMethod.Bottom + 10
            Case Else
                LST_OptimizationMethod.RENVEVIAListSetSelectedItem(OptimizationData.Method, True)
                BTN_SuggestMethod.Top = LST_OptimizationMethod.Bottom + 10
                FRM_SearchMethod.Height = BTN_SuggestMethod.Bottom + 10
                CHK_StartWithContinuous.Visible = False
                CHK_StartWithContinuous.Visible = False
                CHK_StartWithContinuous.Checked = False
                LST_InitialContinuousMethod.Enabled = False
                LST_InitialContinuousMethod.Visible = False
        End Select
    End Sub


    ''' <summary>
    ''' LoadFlag is raised before anything else, so the radio-button and selection changes made
    ''' during restore neither write back to OptimizationData nor mark the model as changed. It is
    ''' lowered only as the last step.
    ''' </summary>
    Private Sub SizingMethodUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadFlag = True
        Load_OptimizationData()
        ' The group starts collapsed at the simple sizes, and the advanced control is then placed
        ' in its container.
        SizingControlParametersGroup.Expanded = False
        SetSimpleNavBarHeight()
        SizingControlParametersGroup.ControlContainer.Controls.Add(AdvancedControlsUC)
        NumExpectedMethods = GetNumExpectedMethods()
        ' The lock text and the control locking both come from the same PanelLockStatus entry that
        ' LockStatusChanged reads.
        FORMSizingPanel.SetNavBarLockText(OptimizationData.PanelLockStatus(5))
        LockStatusChanged()
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Ignored during load. A SelectedIndex of -1 means nothing is selected, and then nothing is
    ''' stored.
    ''' </summary>
    Private Sub LST_OptimizationMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_OptimizationMethod.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        If LST_OptimizationMethod.SelectedIndex <> -1 Then
            ' Any method other than GA hides the GA-only checkbox and secondary list and moves the
            ' suggest button up under the main list.
            If LST_OptimizationMethod.SelectedIndex >= 0 And LST_OptimizationMethod.RENVEVIAListSelectedValue() <> optMethodEnum.optMethodGA Then
                CHK_StartWithContinuous.Enabled = False : LST_InitialContinuousMethod.Enabled = False
                CHK_StartWithContinuous.Visible = False : LST_InitialContinuousMethod.Visible = False
                BTN_SuggestMethod.Top = LST_OptimizationMethod.Bottom + 10
                FRM_SearchMethod.Height = BTN_SuggestMethod.Bottom + 10
                OptimizationData.Method = LST_OptimizationMethod.RENVEVIAListSelectedValue
            ElseIf LST_OptimizationMethod.RENVEVIAListSelectedValue() = optMethodEnum.optMethodGA Then
                LST_InitialContinuousMethod.Enabled = False
                CHK_StartWithContinuous.Enabled = True
                CHK_StartWithContinuous.Visible = True : LST_InitialContinuousMethod.Visible = True
                CHK_StartWithContinuous.Checked = False
                BTN_SuggestMethod.Top = LST_InitialContinuousMethod.Bottom + 10
                FRM_SearchMethod.Height = BTN_SuggestMethod.Bottom + 10
                OptimizationData.Method = LST_OptimizationMethod.RENVEVIAListSelectedValue
            End If
            AdvancedControlsUC.ArrangeAdvancedOptionControls()
            ' Every accepted change refreshes the advanced options for the new method and marks
            ' the model as changed.
            FORMSizingPanel.SetModelSaveFlag()
        End If
    End Sub
    Private Sub LST_InitialContinuousMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_InitialContinuousMethod.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        ' The secondary list's values are the GA-with-continuous variants, so this stores the
        ' combined method rather than the plain continuous one.
        If LST_InitialContinuousMethod.SelectedIndex >= 0 Then OptimizationData.Method = LST_InitialContinuousMethod.RENVEVIAListSelectedValue()
        AdvancedControlsUC.ArrangeAdvancedOptionControls()
        FORMSizingPanel.SetModelSaveFlag()
    End Sub
    ''' <summary>
    ''' Locks or unlocks both frames to match the panel's lock entry, and passes the current method
    ''' to the advanced control so it can update itself.
    ''' </summary>
    Friend Sub LockStatusChanged()
        If OptimizationData.PanelLockStatus(5) Then
            LockControlsInContainer(FRM_Continuity, True, True, True) : LockControlsInContainer(FRM_SearchMethod, True, True, True)
            BTN_SuggestMethod.Enabled = False
        Else
            LockControlsInContainer(FRM_Continuity, False, True, True) : LockControlsInContainer(FRM_SearchMethod, False, True, True)
            ' After the frames are unlocked, the secondary list stays disabled unless the checkbox
            ' is checked.
            If CHK_StartWithContinuous.Checked = False Then LST_InitialContinuousMethod.Enabled = False
            BTN_SuggestMethod.Enabled = True
        End If
        AdvancedControlsUC.LockStatusChanged(OptimizationData.Method)
    End Sub

    ''' <summary>
    ''' Switching to continuous stores the level, rebuilds the list and removes GA, which is offered
    ''' only for discrete. It then runs the selection handler directly so the stored method and
    ''' layout follow the new selection. That handler does nothing while LoadFlag is set.
    ''' </summary>
    Private Sub OPT_Continuous_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Continuous.CheckedChanged
        If OPT_Continuous.Checked Then
            OptimizationData.OptimizeLevel = optLevelEnum.optlevelContinous
            OptimizationData.OptLevelIsDiscrete = False
            LoadOptMethods()
            LST_OptimizationMethod.RENVEVIADeleteItem(optMethodEnum.optMethodGA)
            LST_OptimizationMethod_SelectedIndexChanged(Nothing, Nothing)
            FORMSizingPanel.OptLevelChanged()
            If LoadFlag = False Then FORMSizingPanel.SetModelSaveFlag()
        End If
    End Sub

    ''' <summary>
    ''' Switching to discrete stores the level and rebuilds the list, which includes GA. No
    ''' selection handler is run here.
    ''' </summary>
    Private Sub OPT_Discrete_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Discrete.CheckedChanged
        If OPT_Discrete.Checked Then
            OptimizationData.OptimizeLevel = optLevelEnum.optLevelDiscrete
            OptimizationData.OptLevelIsDiscrete = True
            LoadOptMethods()
            FORMSizingPanel.OptLevelChanged()
            If LoadFlag = False Then FORMSizingPanel.SetModelSaveFlag()
        End If
    End Sub

    Private Sub SizingControlParametersControl_MouseDown(sender As Object, e As MouseEventArgs) Handles SizingControlParametersControl.MouseDown
        Dim hitInfo As DevExpress.XtraNavBar.NavBarHitInfo = SizingControlParametersControl.CalcHitInfo(e.Location)
        ' A click on a group caption toggles that group open or closed.
        If hitInfo.HitTest = DevExpress.XtraNavBar.NavBarHitTest.GroupCaption Then hitInfo.Group.Expanded = Not hitInfo.Group.Expanded
    End Sub
    Private Sub SizingControlParametersControl_GroupExpanded(sender As Object, e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles SizingControlParametersControl.GroupExpanded
        SetSimpleNavBarHeight()
    End Sub
    ''' <summary>
    ''' Collapsing the outer group also collapses the inner advanced group, so reopening starts at
    ''' the simple sizes.
    ''' </summary>
    Private Sub SizingControlParametersControl_GroupCollapsed(sender As Object, e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles SizingControlParametersControl.GroupCollapsed
        AdvancedControlsUC.AdvancedControlParametersControl.Groups(0).Expanded = False
    End Sub
    ''' <summary>
    ''' The sizes nest from the inside out: the control at 280, the group client at 300 and the
    ''' panel at 350.
    ''' </summary>
    Private Sub SetSimpleNavBarHeight()
        PNL_Advanced.Height = 350 'Panel
        SizingControlParametersControl.Groups(0).GroupClientHeight = 300 'NavBar
        AdvancedControlsUC.Height = 280
    End Sub
    Private Sub CHK_StartWithContinuous_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_StartWithContinuous.CheckedChanged
        If LoadFlag Then Exit Sub
        ' Checking the box defaults the secondary list to the MMFD variant and stores it.
        ' Unchecking it falls back to the main list's value, which is GA while the box is shown.
        If CHK_StartWithContinuous.Checked Then
            LST_InitialContinuousMethod.Enabled = True
            LST_InitialContinuousMethod.RENVEVIAListSetSelectedItem(optMethodEnum.optMethodGAWithContinuousMMFD, True)
            OptimizationData.Method = LST_InitialContinuousMethod.RENVEVIAListSelectedValue()
        Else
            OptimizationData.Method = LST_OptimizationMethod.RENVEVIAListSelectedValue()
            LST_InitialContinuousMethod.Enabled = False
            LST_InitialContinuousMethod.ClearSelected()
        End If
    End Sub

    ''' <summary>
    ''' Suggests SU (the penalty method) when there are more than 10 design variables, and MMFD
    ''' otherwise. For example, 12 variables suggests Sequential Unconstrained, while 10 suggests
    ''' MMFD.
    ''' </summary>
    Private Sub BTN_SuggestMethod_Click(sender As Object, e As EventArgs) Handles BTN_SuggestMethod.Click
        Dim NewMethodName As String = "Modified Method of Feasible Directions"
        Dim NewMethod As optMethodEnum = optMethodEnum.optMethodMMFD
        If GetNumberOfDesignVariables() > 10 Then
            NewMethodName = "Sequential Unconstrained"
            NewMethod = optMethodEnum.optMethodPenalty
        End If
        ' If the suggestion is already the stored method, only a notice is shown. Otherwise the
        ' user is asked, and Yes stores the method and selects it in the main list.
        If OptimizationData.Method = NewMethod Then
            ShowMessage("The most appropriate Sizing Method is already selected (" & NewMethodName & ").", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            Dim varAns As DialogResult, sMsg As New System.Text.StringBuilder
            sMsg.Append("The ").Append(AFTAppName).Append(" ANS Module has determined that ").Append(NewMethodName).AppendLine(" is the most appropriate Sizing Method for this model.")
            sMsg.AppendLine()
            sMsg.Append("Do you want to change the Sizing Method to ").Append(NewMethodName).AppendLine("?")
            varAns = ShowMessage(sMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            If varAns = DialogResult.Yes Then
                OptimizationData.Method = NewMethod
                LST_OptimizationMethod.RENVEVIAListSetSelectedItem(NewMethod, True)
            Else
                'Do nothing             
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws each entry by hand. The background comes from DrawBackground, and the text is white
    ''' when the entry is selected, black when the list is enabled and dim gray when it is disabled.
    ''' </summary>
    Private Sub LST_OptimizationMethod_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LST_OptimizationMethod.DrawItem
        e.DrawBackground()
        If LST_OptimizationMethod.SelectedIndex = e.Index Then
            e.Graphics.DrawString(LST_OptimizationMethod.Items(e.Index).ToString, e.Font, Brushes.White, e.Bounds)
        Else
            If LST_OptimizationMethod.Enabled = True Then
                e.Graphics.DrawString(LST_OptimizationMethod.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds)
            Else
                e.Graphics.DrawString(LST_OptimizationMethod.Items(e.Index).ToString, e.Font, Brushes.DimGray, e.Bounds)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same drawing rules as the main list, applied to the initial-continuous list.
    ''' </summary>
    Private Sub LST_InitialContinuousMethod_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LST_InitialContinuousMethod.DrawItem
        e.DrawBackground()
        If LST_InitialContinuousMethod.SelectedIndex = e.Index Then
            e.Graphics.DrawString(LST_InitialContinuousMethod.Items(e.Index).ToString, e.Font, Brushes.White, e.Bounds)
        Else
            If LST_InitialContinuousMethod.Enabled = True Then
                e.Graphics.DrawString(LST_InitialContinuousMethod.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds)
            Else
                e.Graphics.DrawString(LST_InitialContinuousMethod.Items(e.Index).ToString, e.Font, Brushes.DimGray, e.Bounds)
            End If
        End If
    End Sub

    '---------------------------------------------
    'Color Scheme Loading
    Private Sub SizingMethod_UC_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        ' Under any skin except the application's own, both containers follow the default look and
        ' feel. Under the application's skin they use the DevExpress style instead. Any exception
        ' raised while the theme is changing is swallowed.
        Try
            If DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName <> "AFT" Then
                SizingParametersControlContainer.LookAndFeel.UseDefaultLookAndFeel = True
                SizingParametersControlContainer.LookAndFeel.SetSkinStyle(DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName)
                SizingControlParametersControl.LookAndFeel.UseDefaultLookAndFeel = True
                SizingControlParametersControl.LookAndFeel.SetSkinStyle(DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName)
            Else
                SizingParametersControlContainer.LookAndFeel.UseDefaultLookAndFeel = False
                SizingParametersControlContainer.LookAndFeel.SetSkinStyle(DevExpress.LookAndFeel.SkinStyle.DevExpress)
                SizingControlParametersControl.LookAndFeel.UseDefaultLookAndFeel = False
                SizingControlParametersControl.LookAndFeel.SetSkinStyle(DevExpress.LookAndFeel.SkinStyle.DevExpress)
            End If
        Catch ex As Exception
            ' Exeption in case an external program is trying to change the theme (false call)
        End Try
    End Sub
End Class
