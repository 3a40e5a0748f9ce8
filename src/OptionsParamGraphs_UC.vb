''' <summary>
''' Lets the user pick, per component type, which parameters go on graphs, and stores the choices in
''' the parent options form's CurrentGraphParamPref.Selected lists, keyed by component position. On
''' load the component list is filled and its first entry selected. Selecting a component rebuilds
''' the parameter checklist from the matching sorted parameter set and checks the stored IDs.
''' Checking an item rewrites the stored list for the current component from the checklist state,
''' while LoadFlag silences that handler whenever the code itself sets check marks. The select and
''' deselect buttons set every check and leave the storing to the ItemCheck handler.
''' </summary>
Public Class OptionsParamGraphs_UC

    ''' <summary>
    ''' True while the code sets check marks itself, so LST_GraphParams_ItemCheck ignores those
    ''' changes instead of rewriting the stored preferences.
    ''' </summary>
    Private LoadFlag As Boolean = False
    ''' <summary>
    ''' Options form hosting this control; its CurrentGraphParamPref.Selected holds one list of
    ''' parameter IDs per component index.
    ''' </summary>
    Private ParentInstance As UserOptions_Form

#Region "UI Event Responders"
    Private Sub OptionsParamGraphs_UC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A single click toggles an item's check, so each click raises ItemCheck.
        LST_GraphParams.CheckOnClick = True

        ' The later handlers read and write preferences through ParentInstance, so it is set here
        ' before the component list is filled.
        ParentInstance = ParentForm

        With LST_Components 'List of Components:
            .BindStart()

            ' For application numbers 1 and 6 the transient entries appear only when XTSEnabled;
            ' without it the list holds just the pipe profile at index 0. In every case each value
            ' equals the item's position, which lets the rest of the class use SelectedIndex as
            ' the component key.
            If (GetAppNumber("") = 1) Or (GetAppNumber("") = 6) Then
                .RENVEVIAListAdd("Pipe - Profile" + If(XTSEnabled, " (Steady)", ""), 0)
                If XTSEnabled Then
                    .RENVEVIAListAdd("Pipe - Profile (Transient)", 1)
                    .RENVEVIAListAdd("Pipe - Transient", 2)
                    .RENVEVIAListAdd("Check Valve - Transient", 3)
                    .RENVEVIAListAdd("Compressor/Fan - Transient", 4)
                    .RENVEVIAListAdd("Control Valve - Transient", 5)
                    .RENVEVIAListAdd("Heat Exchanger - Transient", 6)
                    .RENVEVIAListAdd("Relief Valve - Transient", 7)
                    .RENVEVIAListAdd("Tank - Transient", 8)
                    .RENVEVIAListAdd("Valve - Transient", 9)
                    .RENVEVIAListAdd("Other Junctions - Transient", 10)
                End If
            Else
                .RENVEVIAListAdd("Pipe - Profile (Steady)", 0)
                .RENVEVIAListAdd("Pipe - Profile (Transient)", 1)
                .RENVEVIAListAdd("Pipe - Transient", 2)
                .RENVEVIAListAdd("Check Valve - Transient", 3)
                .RENVEVIAListAdd("Compressor/Fan - Transient", 4)
                .RENVEVIAListAdd("Control Valve - Transient", 5)
                .RENVEVIAListAdd("Heat Exchange - Transient", 6)
                .RENVEVIAListAdd("Relief Valve - Transient", 7)
                .RENVEVIAListAdd("Tank - Transient", 8)
                .RENVEVIAListAdd("Valve - Transient", 9)
                .RENVEVIAListAdd("Other Junctions - Transient", 10)
            End If

            .BindEnd()
            ' Selecting the first component lets LST_Components_SelectedIndexChanged fill the
            ' parameter list for it.
            .SetSelected(0, True)
        End With
    End Sub


    ''' <summary>
    ''' ItemCheck fires before the check state changes, so item e.Index still shows its old state
    ''' here. The stored list for the current component is rebuilt from the other checked items plus
    ''' the clicked item's coming state.
    ''' </summary>
    Private Sub LST_GraphParams_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_GraphParams.ItemCheck
        If LoadFlag Then Exit Sub

        ' Values of the checked items other than the clicked one; CheckedIndices and CheckedItems
        ' list the same items in the same order, so tempCtr pairs each index with its item.
        Dim CheckedVals As New List(Of Integer)

        Dim tempCtr As Integer = 0
        For Each Val As Integer In LST_GraphParams.CheckedIndices
            If Val <> e.Index Then
                CheckedVals.Add(LST_GraphParams.CheckedItems(tempCtr).Value)
            End If
            tempCtr += 1
        Next

        Dim item = LST_GraphParams.RENVEVIAList(e.Index) 'e.Index = index of the item that was clicked

        ' The stored list is cleared and refilled in checklist order rather than edited in place.
        ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Clear() 'Prepares the selected list of parameters for this component...

        tempCtr = 0
        For Each listitem In LST_GraphParams.Items
            If tempCtr <> e.Index Then
                If CheckedVals.Contains(listitem.Value) Then
                    ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Add(listitem.Value) 'The value goes here
                End If
            Else
                ' Not checked yet means this click checks it. Example: values 5, 7, 9 with 5 and 9
                ' checked; clicking 7 stores 5, 7, 9, while clicking 9 instead stores only 5.
                If Not LST_GraphParams.GetItemChecked(e.Index) Then
                    ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Add(item.Value)
                End If
            End If
            tempCtr += 1
        Next
    End Sub

    Friend Sub RepopulateSelectedOptions()
        ' Re-checks the current component's items from the stored preferences without letting
        ' ItemCheck rewrite them.
        LoadFlag = True
        For i As Integer = 0 To LST_GraphParams.RENVEVIAList.Count - 1
            LST_GraphParams.SetItemChecked(i, ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Contains(LST_GraphParams.Items(i).Value))
        Next
        LoadFlag = False
    End Sub

    Private Sub LST_Components_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_Components.SelectedIndexChanged
        ' Blocks ItemCheck while the checklist is rebuilt and re-checked, so the stored
        ' preferences for the new component are only read here.
        LoadFlag = True
        Dim i As Integer

        ' Indices 0 to 2 use graph parameter sets; every higher index uses junction parameters.
        If LST_Components.SelectedIndex <= 2 Then 'There are three components with multiple parameters
            Dim ThisSortedListParams As SortedList(Of String, Graphics.PipeProfileParameterInfo)
            Dim ThisSortedList As SortedList(Of String, OutputParameter)
            Dim RegLB As Boolean
            ' Index 0 is always the pipe profile; index 1 counts as a pipe profile only when
            ' XTSEnabled. Otherwise it takes GetSortedGraphParameters with the index, as index 2
            ' always does.
            If (LST_Components.SelectedIndex = 0) OrElse
               (XTSEnabled AndAlso (LST_Components.SelectedIndex = 1)) Then
                RegLB = True
                ThisSortedListParams = GetSortedPipeProfileGraphParameters() 'Fills up the desired outputs list with all possible outputs for probe graphs. 
            Else
                RegLB = False
                ThisSortedList = GetSortedGraphParameters(LST_Components.SelectedIndex)
            End If 'Type Logic

            'First, populate the list with all available parameters for this component.
            With LST_GraphParams
                .BindStart()
                .RENVEVIAList.Clear()

                If RegLB Then
                    Dim upper As Integer = ThisSortedListParams.Count - 1
                    For i = 0 To upper
                        'UNITS: We need to be sure we pass an unit-inclusive language string!
                        'Modified Unit Section
                        Dim LS As String = LanguageObj.GetLangString( _
                            GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, _
                            ThisSortedListParams.Values(i).Description, "", "", "", "", "", "")
                        ' Each entry shows the localized description and carries the parameter ID,
                        ' which is the value the preferences store.
                        .RENVEVIAListAdd(LS, ThisSortedListParams.Values(i).ID)
                    Next
                Else
                    Dim upper As Integer = ThisSortedList.Count - 1
                    For i = 0 To upper
                        'UNITS: We need to be sure we pass an unit-inclusive language string!
                        'Modified Unit Section
                        Dim LS As String = LanguageObj.GetLangString( _
                            GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, _
                            ThisSortedList.Values(i).OutputCtrlName, "", "", "", "", "", "")
                        .RENVEVIAListAdd(LS, ThisSortedList.Values(i).ID)
                    Next
                End If

                .BindEnd()

                'Then, populate the list with the selected parameters for this component, if any:

                If RegLB Then
                    Dim upper As Integer = Graphics.NumPipeProfileParameters - 1
                    For i = 0 To upper
                        ' Items are checked by position, which lines up because the list was just
                        ' filled from ThisSortedListParams in the same order.
                        Dim IsChecked As Boolean = ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Contains(ThisSortedListParams.Values(i).ID)
                        .SetItemChecked(i, IsChecked)
                    Next
                Else
                    Dim upper As Integer = ThisSortedList.Count - 1
                    For i = 0 To upper
                        Dim IsChecked As Boolean = ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Contains(ThisSortedList.Values(i).ID)
                        .SetItemChecked(i, IsChecked)
                    Next
                End If

            End With

        Else
            ' AllCheckUncheck passes the same True argument, so both see the same parameter set
            ' and count.
            Dim ThisSortedJctList As SortedList(Of String, OutputParameter) = GetSortedJctParameters(LST_Components.SelectedIndex, True)
            'First, populate the list with all available parameters for this component.

            With LST_GraphParams
                .BindStart()
                .RENVEVIAList.Clear()

                For Each Prm In ThisSortedJctList.Values
                    'UNITS: We need to be sure we pass an unit-inclusive language string!
                    Dim LS As String = LanguageObj.GetLangString( _
                        GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, _
                        Prm.OutputCtrlName, "", "", "", "", "", "")

                    .RENVEVIAListAdd(LS, Prm.ID)
                Next
                .BindEnd()

                'Then, populate the list with the selected parameters for this component, if any:
                i = 0
                ' i tracks the item position alongside the For Each, since the checklist was
                ' filled in the order of ThisSortedJctList.Values.
                For Each Prm In ThisSortedJctList.Values
                    Dim IsChecked As Boolean = ParentInstance.CurrentGraphParamPref.Selected(LST_Components.SelectedIndex).Contains(Prm.ID)
                    .SetItemChecked(i, IsChecked)
                    i += 1
                Next
            End With
        End If 'Check Type
        ' Re-enables ItemCheck so user clicks update the stored preferences again.
        LoadFlag = False
    End Sub

    'Check uncheck all
    Private Sub AllCheckUncheck(ByVal state As Boolean)
        ' Sets every parameter check to state, choosing the parameter set and count the same way
        ' as LST_Components_SelectedIndexChanged. LoadFlag stays False, so each change passes
        ' through LST_GraphParams_ItemCheck, which updates the stored list.
        Dim i As Integer
        With LST_GraphParams
            If (LST_Components.SelectedIndex = 0) OrElse
           (XTSEnabled AndAlso (LST_Components.SelectedIndex = 1)) Then
                Dim upper As Integer = Graphics.NumPipeProfileParameters - 1
                For i = 0 To upper
                    .SetItemChecked(i, state) 'i = ListIndex
                Next
            ElseIf LST_Components.SelectedIndex = 1 Or LST_Components.SelectedIndex = 2 Then
                Dim upper As Integer = GetSortedGraphParameters(LST_Components.SelectedIndex).Count - 1
                For i = 0 To upper
                    .SetItemChecked(i, state)
                Next
            Else
                Dim upper2 As Integer = GetSortedJctParameters(LST_Components.SelectedIndex, True).Count - 1
                For i = 0 To upper2
                    .SetItemChecked(i, state)
                Next
            End If
        End With
    End Sub
    Private Sub BTN_SelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectAll.Click
        ' Checks every parameter of the current component; the deselect button below clears them
        ' the same way.
        AllCheckUncheck(True)
    End Sub

    Private Sub BTN_DeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DeselectAll.Click
        AllCheckUncheck(False)
    End Sub

#End Region

End Class 
