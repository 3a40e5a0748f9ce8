Partial Module Junction_Mod

#Region "Global Transient Code"

    ''' <summary>
    '''     Change the control contained in the LocalFrame depending on the selected event:
    '''     Choose to enter Start/End (single value) or a Range of values
    ''' </summary>
    ''' <param name="LocalEvent">The event in question, one of eventEnum.</param>
    ''' <param name="LocalFrame">The control that hosts the specific event UI.</param>
    ''' <param name="LocalForm">The form containing LocalFrame.</param>
    ''' <param name="Index">The index of the combobox controlling the form.</param>
    Friend Sub LoadFieldsforEvent(ByVal LocalEvent As eventEnum,
                                  ByRef LocalFrame As Control,
                                  ByRef LocalForm As iCommonJunctionTransientform,
                                  ByRef Index As Integer)

        ' In EXE_Mode every runtime error in this routine is skipped and the next statement runs.
        ' A load call that fails then leaves its combo partly filled, and the controls after it
        ' are still shown. Outside EXE_Mode the first error stops the routine and reaches the
        ' caller, with the frame only partly rebuilt.
        If EXE_Mode Then On Error Resume Next

        Dim EventPanel_UC As EventPanel_UC = Nothing
        Dim bSuccess As Boolean
        Dim LocOper As String
        ' This stays False unless LocalForm is a TransEvent_UC. Only the first-condition branch of
        ' the time-difference event reads it.
        Dim bIsTransAndTransEvent As Boolean

        bSuccess = False
        ' LocOper is never reassigned below, so both final unit-combo calls receive the value set
        ' here.
        LocOper = ""

        'Hide anything that was showing previously
        HideAllControlsinFrame(LocalForm, LocalFrame)

        'Find out if the commandbutton exists in the frame
        For Each x As Control In LocalFrame.Controls
            ' If the frame holds more than one EventPanel_UC, the loop leaves the variable set to
            ' the last one found.
            If TypeOf x Is EventPanel_UC Then
                EventPanel_UC = x
            End If
        Next

        'Now, remove any existing panel so that a multiconditional selection builds a fresh one
        If EventPanel_UC IsNot Nothing Then
            LocalFrame.Controls.Remove(EventPanel_UC)
        End If

        'Are we in the transient form and have selected a transient event, with an "And" condition enabled?
        If TypeOf LocalForm Is TransEvent_UC Then bIsTransAndTransEvent = True

        'Which form frame are we trying to create and what are we going to put in it?
        With LocalForm
            ' Only Index 0 and 1 are handled here. With any other value nothing is shown in this
            ' step, and the event branches below also do nothing, except the multi-condition case,
            ' which ignores Index.
            Select Case Index
                Case 0
                    ' The parameter combo and its label for the chosen condition are made visible
                    ' for every event type, before any of the event-specific controls.
                    .cCMB_EventParameter_FirstEvent.Visible = True
                    .cLBL_EventParameter_FirstEvent.Visible = True
                    ' The same value text box serves every event type, so clearing it drops
                    ' whatever was typed for the previous event type.
                    .cTXT_EventValue_FirstEvent.Text = ""
                ' This branch sets only the controls whose names end in SecondEvent. The first
                ' condition's controls are not touched here.
                Case 1
                    .cCMB_EventParameter_SecondEvent.Visible = True
                    .cLBL_EventParameter_SecondEvent.Visible = True
                    .cTXT_EventValue_SecondEvent.Text = ""
            End Select
            ' An event type with no Case below leaves only the parameter combo and label visible.
            ' The default selection on the units combo at the end still runs for it.
            Select Case LocalEvent
                ' Time events show operator, value and units only. No location or object combo is
                ' shown for either condition.
                Case eventEnum.eventTime

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            ' Each event passes the same unit list number in its first and second
                            ' branches. When changing one branch, change the other to match, or
                            ' the two conditions will offer different unit lists.
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 24)
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 24)
                    End Select

                ' Time difference shows the same operator, value and units controls as time. It
                ' adds a junction combo only for the first condition, and only when the form is a
                ' TransEvent_UC.
                Case eventEnum.eventTimeDiff

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 24)
                            'Load Appropriate Junctions in Combo
                            'First Junction Selection
                            If bIsTransAndTransEvent Then
                                .cLBL_EventFirstObject_FirstEvent.Visible = True
                                ' The same object label is reused for "Junction:", "Pump:",
                                ' "Pipe:", "First Pipe:" and the other texts. Every branch that
                                ' shows the label therefore also sets its text, so no earlier text
                                ' can carry over.
                                .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                                .cCMB_EventFirstObject_FirstEvent.Visible = True
                                ' This call uses filter 0 with False in the sixth and eighth
                                ' arguments. The junction-difference cases also use filter 0 but
                                ' pass True in both of those positions.
                                LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 0, False, 0, True, False, True, False)
                                'Set the combo list
                                If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                    ' The count check means SelectedIndex is set only when the
                                    ' junction list has at least one entry. An empty list is left
                                    ' with no selection. Every junction and pump combo in this
                                    ' routine follows the same guard.
                                    .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                                End If
                            End If
                        ' The second-condition branch of this event shows no junction combo and
                        ' does not read bIsTransAndTransEvent, so the two branches of this event
                        ' differ.
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 24)
                    End Select

                ' Static and stagnation pressure share one branch, so both get identical controls.
                ' Nothing in this routine tells the two apart.
                Case eventEnum.eventStaticPressure, eventEnum.eventStagPressure

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            ' Here the operator list is loaded before its combo is made visible,
                            ' while the time cases make the combo visible first. Both orders
                            ' appear in this routine.
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 6)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True               'Tell the Load routine that these are lateral pipes
                            ' Pipe combos get no default selection in this routine. Junction and
                            ' pump combos select their first entry when their list is not empty.
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 6)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                    End Select

                ' Mass flow, volume flow and velocity build the same location and pipe layout as
                ' the pressure cases. They differ from one another only in the unit list number:
                ' 5, 4 and 3.
                Case eventEnum.eventMassFlow

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 5)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            'Tell the Load routine that these are lateral pipes
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)
                        Case 1
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 5)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                    End Select

                Case eventEnum.eventVolFlow

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 4)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 4)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                    End Select

                Case eventEnum.eventVelocity

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 3)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 3)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                    End Select

                ' HGL and EGL use unit list 0, the same as the junction-difference and
                ' pipe-difference HGL/EGL cases.
                Case eventEnum.eventHGL, eventEnum.eventEGL

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 0)
                            'Set up the location combobox for entry                    
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 0)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                    End Select

                ' Pump speed uses unit list 22, the same as valve percent open.
                Case eventEnum.eventPumpSpeed

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 22)
                            ' Here the label text is set before the label is made visible. The
                            ' order makes no difference because both settings happen in the same
                            ' call.
                            .cLBL_EventFirstObject_FirstEvent.Text = "Pump:"
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            ' This branch fills the object combo with filter 17 under the label
                            ' "Pump:", using the same flag pattern as the single-junction cases.
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 17, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 22)
                            .cLBL_EventFirstObject_SecondEvent.Text = "Pump:"
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 17, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' The valve-state events fill the operator combo with valve states instead of
                ' operators. They show no value box and no units combo, and the user picks only a
                ' junction and a state.
                Case eventEnum.eventCheckValve

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            LoadValveStatesinCombo(.cCMB_EventOperator_FirstEvent, False)
                            ' The check valve state list is built with False, and its default
                            ' position is looked up by passing 1 to AFTListGetIndex. If the lookup
                            ' returns a negative index, the next line selects the first entry
                            ' instead.
                            .cCMB_EventOperator_FirstEvent.SelectedIndex = .cCMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(1)
                            If .cCMB_EventOperator_FirstEvent.SelectedIndex < 0 Then .cCMB_EventOperator_FirstEvent.SelectedIndex = 0

                            'Now load the junctions based on whether it is a Check Valve - CheckValveType
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 10, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            LoadValveStatesinCombo(.cCMB_EventOperator_SecondEvent, False)
                            .cCMB_EventOperator_SecondEvent.SelectedIndex = .cCMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(1)
                            If .cCMB_EventOperator_SecondEvent.SelectedIndex < 0 Then .cCMB_EventOperator_SecondEvent.SelectedIndex = 0
                            'Now load the junctions based on whether it is a Check Valve - CheckValveType
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 10, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then _
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                    End Select

                ' Relief valves use junction filter 21, and filter 21 is also included in the Cv
                ' and Kv list.
                Case eventEnum.eventReliefValve

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            LoadValveStatesinCombo(.cCMB_EventOperator_FirstEvent, False)
                            ' The relief valve case looks up 0 rather than 1, so its default state
                            ' can differ from the check and control valve cases, which both look
                            ' up 1.
                            .cCMB_EventOperator_FirstEvent.SelectedIndex = .cCMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(0)
                            If .cCMB_EventOperator_FirstEvent.SelectedIndex < 0 Then .cCMB_EventOperator_FirstEvent.SelectedIndex = 0
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 21, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then _
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            LoadValveStatesinCombo(.cCMB_EventOperator_SecondEvent, False)
                            .cCMB_EventOperator_SecondEvent.SelectedIndex = .cCMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(0)
                            If .cCMB_EventOperator_SecondEvent.SelectedIndex < 0 Then .cCMB_EventOperator_SecondEvent.SelectedIndex = 0
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 21, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then _
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                    End Select

                ' Control valves use junction filter 9, and filter 9 is also one of the filters in
                ' the percent-open, Cv and Kv cases.
                Case eventEnum.eventControlValve

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            ' Control valves load the valve-state list with True, while check and
                            ' relief valves pass False.
                            LoadValveStatesinCombo(.cCMB_EventOperator_FirstEvent, True)
                            .cCMB_EventOperator_FirstEvent.SelectedIndex = .cCMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(1)
                            If .cCMB_EventOperator_FirstEvent.SelectedIndex < 0 Then .cCMB_EventOperator_FirstEvent.SelectedIndex = 0
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 9, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            LoadValveStatesinCombo(.cCMB_EventOperator_SecondEvent, True)
                            .cCMB_EventOperator_SecondEvent.SelectedIndex = .cCMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(1)
                            If .cCMB_EventOperator_SecondEvent.SelectedIndex < 0 Then .cCMB_EventOperator_SecondEvent.SelectedIndex = 0
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 9, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' The junction-difference cases pass True as the sixth and eighth arguments to
                ' LoadJctsIntoCombo, which no single-junction case does. Both condition branches
                ' share this pattern.
                Case eventEnum.eventJctDiffPress, eventEnum.eventJctDiffStagPress

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 11)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 0, False, 0, True, True, True, True)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 11)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 0, False, 0, True, True, True, True)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' The junction-difference HGL/EGL branch matches the pressure-difference branch
                ' above except for unit list 0 in place of 11.
                Case eventEnum.eventJctDiffHGL, eventEnum.eventJctDiffEGL

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 0)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 0, False, 0, True, True, True, True)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 0)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 0, False, 0, True, True, True, True)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' Only the two pipe-difference branches fill and show the SecondLocation and
                ' SecondObject controls. Every other event leaves those controls untouched in this
                ' routine.
                Case eventEnum.eventPipeDiffPress, eventEnum.eventPipeDiffStagPress

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 11)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "First Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True               'Tell the Load routine that these are lateral pipes
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)

                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventSecondLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventSecondObject_FirstEvent.Visible = True
                            .cLBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
                            .cCMB_EventSecondObject_FirstEvent.Visible = True               'Tell the Load routine that these are lateral pipes
                            LoadPipesIntoCombo(.cCMB_EventSecondObject_FirstEvent, True)

                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 11)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "First Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventSecondLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventSecondObject_SecondEvent.Visible = True
                            .cLBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
                            .cCMB_EventSecondObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventSecondObject_SecondEvent, True)
                    End Select

                ' The pipe-difference HGL/EGL branch matches the pressure-difference branch above
                ' except for unit list 0 in place of 11.
                Case eventEnum.eventPipeDiffHGL, eventEnum.eventPipeDiffEGL

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 0)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "First Pipe:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True               'Tell the Load routine that these are lateral pipes
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_FirstEvent, True)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventSecondLocation_FirstEvent)
                            'Now load the pipes based on location
                            .cLBL_EventSecondObject_FirstEvent.Visible = True
                            .cLBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
                            .cCMB_EventSecondObject_FirstEvent.Visible = True               'Tell the Load routine that these are lateral pipes
                            LoadPipesIntoCombo(.cCMB_EventSecondObject_FirstEvent, True)
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 0)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventFirstLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "First Pipe:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventFirstObject_SecondEvent, True)
                            'Set up the location combobox for entry  
                            LoadLocationsinCombo(.cCMB_EventSecondLocation_SecondEvent)
                            'Now load the pipes based on location
                            .cLBL_EventSecondObject_SecondEvent.Visible = True
                            .cLBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
                            .cCMB_EventSecondObject_SecondEvent.Visible = True
                            LoadPipesIntoCombo(.cCMB_EventSecondObject_SecondEvent, True)
                    End Select

                ' Spray outflow uses unit list 4, the same as volume flow. It picks a junction
                ' with filter 16 rather than a pipe.
                Case eventEnum.eventSprayOutflow

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 4)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 16, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 4)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 16, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' The three reservoir events pass -1 to LoadOperatorsinCombo instead of
                ' operatorEqualTo, and all three use junction filter 2. Only their unit lists
                ' differ: 6, 28 and 7.
                Case eventEnum.eventReservoirSurfacePressure

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            ' The -1 here is shared with the gas mass and temperature cases below;
                            ' change them together.
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, -1)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 6)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 2, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, -1)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 6)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 2, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                Case eventEnum.eventReservoirGasMass

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, -1)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 28)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 2, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, -1)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 28)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 2, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                Case eventEnum.eventReservoirTemperature

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, -1)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 7)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 2, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, -1)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 7)
                            'Now load the tank junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 2, False, 0, True, False, True, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' Valve percent open fills one junction combo from filters 9, 8 and 27 and uses
                ' unit list 22, the same list as pump speed.
                Case eventEnum.eventValvePercentOpen

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            .cCMB_EventValueUnits_FirstEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 22)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            ' The three calls fill one combo from three filter numbers. Only the
                            ' first call passes True as the seventh argument, as every single-call
                            ' case does, and the later calls pass False. Keep that pattern if
                            ' calls are added or reordered.
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 9, False, 0, True, False, True, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 8, False, 0, True, False, False, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 27, False, 0, True, False, False, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = True
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 22)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            ' The second-condition branch repeats the filter numbers, their order
                            ' and the True/False pattern of the first-condition branch above.
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 9, False, 0, True, False, True, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 8, False, 0, True, False, False, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 27, False, 0, True, False, False, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select
                ' Cv and Kv share one branch and unit list 31. They differ from percent open by
                ' hiding the units combo and by using a different set of junction filters.
                Case eventEnum.eventValveCv, eventEnum.eventValveKv

                    Select Case Index
                        Case 0
                            'In the form show the controls based on the type of event
                            .cLBL_Operator_FirstEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_FirstEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_FirstEvent.Visible = True
                            .cLBL_EventValue_FirstEvent.Visible = True
                            .cTXT_EventValue_FirstEvent.Visible = True
                            ' For Cv and Kv the units combo stays hidden. It is still filled with
                            ' list 31, and it is still passed to the default selection at the end.
                            .cCMB_EventValueUnits_FirstEvent.Visible = False
                            LoadUnitsInCombo(.cCMB_EventValueUnits_FirstEvent, 31)
                            'Now load the junctions
                            .cLBL_EventFirstObject_FirstEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_FirstEvent.Visible = True
                            .cCMB_EventFirstObject_FirstEvent.Visible = True
                            ' The four calls fill one combo from four filter numbers. Only the
                            ' first call passes True as the seventh argument, matching every
                            ' single-call case, and the later calls pass False. The filter order
                            ' here is 8, 9, 10, 21, while the percent-open case uses 9, 8, 27.
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 8, False, 0, True, False, True, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 9, False, 0, True, False, False, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 10, False, 0, True, False, False, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_FirstEvent, 21, False, 0, True, False, False, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_FirstEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_FirstEvent.SelectedIndex = 0
                            End If
                        Case 1
                            'In the form show the controls based on the type of event                
                            .cLBL_Operator_SecondEvent.Visible = True
                            LoadOperatorsinCombo(.cCMB_EventOperator_SecondEvent, operatorEnum.operatorEqualTo)
                            .cCMB_EventOperator_SecondEvent.Visible = True
                            .cLBL_EventValue_SecondEvent.Visible = True
                            .cTXT_EventValue_SecondEvent.Visible = True
                            .cCMB_EventValueUnits_SecondEvent.Visible = False
                            LoadUnitsInCombo(.cCMB_EventValueUnits_SecondEvent, 31)
                            'Now load the junctions
                            .cLBL_EventFirstObject_SecondEvent.Text = "Junction:"
                            .cLBL_EventFirstObject_SecondEvent.Visible = True
                            .cCMB_EventFirstObject_SecondEvent.Visible = True
                            ' This mirrors the first-condition branch with the same four filter
                            ' numbers in the same order.
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 8, False, 0, True, False, True, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 9, False, 0, True, False, False, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 10, False, 0, True, False, False, False)
                            LoadJctsIntoCombo(.cCMB_EventFirstObject_SecondEvent, 21, False, 0, True, False, False, False)
                            'Set the combo list
                            If .cCMB_EventFirstObject_SecondEvent.RENVEVIAList.Count > 0 Then
                                .cCMB_EventFirstObject_SecondEvent.SelectedIndex = 0
                            End If
                    End Select

                ' This branch never looks at Index. The same panel is built for the first and the
                ' second condition, and it goes into LocalFrame rather than into the
                ' Index-specific controls.
                Case eventEnum.eventMultiCondition

                    ' The panel is docked to the bottom of the frame and is 36 pixels shorter than
                    ' the frame, so a 36 pixel strip at the top stays uncovered. For example, a
                    ' 250 pixel frame gives a 214 pixel panel. Padding is 9 on the left and 6 on
                    ' the top, right and bottom.
                    EventPanel_UC = New EventPanel_UC With {
                        .Dock = DockStyle.Bottom,
                        .Height = LocalFrame.Height - 36,
                        .Padding = New Padding(9, 6, 6, 6)
                    }
                    ' Events are loaded into the panel before it is added to the frame, so the
                    ' panel is already filled when it first appears.
                    EventPanel_UC.LoadEvents()
                    LocalFrame.Controls.Add(EventPanel_UC)
                    'Also need to store a linking variable between the multi's tag and the user control
                    'As there's no other way of retrieving the true tree when operator presses change event button
                    LocalFrame.Tag = EventPanel_UC.EventMultiCondition_UCTree

            End Select

            'Default value combos
            Select Case Index
                ' This runs after every event type. That includes the valve-state and
                ' multi-condition cases, which do not load the units combo in this routine.
                Case 0
                    bSuccess = Change_ComboBox_ListIndex(.cCMB_EventValueUnits_FirstEvent, LocOper, False, False, False)
                Case 1
                    bSuccess = Change_ComboBox_ListIndex(.cCMB_EventValueUnits_SecondEvent, LocOper, False, False, False)
            End Select
        End With

    End Sub

#End Region

End Module
