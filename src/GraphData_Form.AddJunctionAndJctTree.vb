Option Compare Text

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents chk_PVSPOR As System.Windows.Forms.CheckBox
    Public WithEvents chklist_PFAForces As RENVEVIACheckedListBox
    Public WithEvents pnl_PFAForces As Panel
    Public WithEvents btn_PFADetailsForces As Button
    Public WithEvents btn_PFAInvertForces As Button
    Public WithEvents btn_PFANoForces As Button
    Public WithEvents btn_PFAAllForces As Button
    Public WithEvents btn_TransientPipeAdditionaIInfoMenu As Button

  Public Property FormUsageType As formusageEnum
    Get
      Return mFormUsageType
    End Get
    Set(value As formusageEnum)
      mFormUsageType = value
    End Set
  End Property
  Friend Property DataGraphSet As Graph_Cls

  ''' <summary>
  ''' The optional arguments are ignored; the message is only queued in FORMGraph.ErrorMessages and
  ''' is not shown.
  ''' </summary>
  Public Function MsgBoxtoErrorMsg(ByVal msg As String, Optional dummy As Object = Nothing, Optional dummy2 As Object = Nothing)
    'Copies the message to the Errormessages
    FORMGraph.ErrorMessages.Add(msg)
  End Function
  Friend Sub ClearExistingScenariosList()
    ScenarioIDXsExisting.Clear()
  End Sub

  Private Sub BTN_AddJunction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_TransientJunctionsAddJunction.Click
    Dim JunctionObject As JunctionCommon
    Dim JctIndex As Integer
    Dim JctLabel As String

    Dim JunctionsAttached As Boolean
    Dim ExistingParmeterY As Integer
    Dim ExistingParmeterY2 As Integer
    Dim JctsAttachedSaved As List(Of GraphMultiParms)

    'First validate the selection
    If lst_TransientJunctionsSelect.SelectedIndex < 0 Then
      Exit Sub
    End If
    'Find the Junction as an Object
    JctIndex = JctIndexFromTag(CType(lst_TransientJunctionsSelect.SelectedItem.Value, Integer))
    JunctionObject = JctObj(JctIndex)

    'Need to lable a junction a Number and node name
    JctLabel = JunctionObject.NumberAndName(True, 1, False)

    'Now check if the Junction is already in the list
    JunctionsAttached = False
    ' A junction already listed is only selected, so the list never holds the same label twice.
    If ItemIsInList(lst_TransientJunctions, JctLabel) Then
      'Is already in the list
      lst_TransientJunctions.RENVEVIAListSetSelectedItem(JctLabel, True)
      Exit Sub
    Else
      'Check for a different Junction type. If the list is empty then it doesn't matter.
      If (ListHasDifferentJctType(lst_TransientJunctions, JctIndex, False)) Or (lst_TransientJunctions.Items.Count = 0) Then
        ' A list holding one junction is replaced without asking; the prompt appears only when two
        ' or more would be lost.
        If (lst_TransientJunctions.RENVEVIAList.Count > 1) Then
          Dim reply = ShowMessage("You selected a different junction type which will clear the list. Would you like to continue and clear the existing list?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, Me, , System.Windows.Forms.MessageBoxDefaultButton.Button2, "Transient Junction Graph", 0)
          ' No is the default button, and answering No leaves the list and the selection as they
          ' were.
          If (reply = System.Windows.Forms.DialogResult.No) Then
            Exit Sub
          End If
        End If
        lst_TransientJunctions.RENVEVIAList.Clear()
        DirtyGraphTitle = True
      Else
        JunctionsAttached = True
      End If
    End If

    ' Even when the list was just cleared or was already empty, a Tag matching this junction's
    ' type keeps the existing parameters and choices.
    If lst_TransientJunctions.Tag.ToString = JctObj(JctIndex).JctType.ToString Then
      JunctionsAttached = True
    End If

    'Since we have selected other junctions already remove the parameters
    If JunctionsAttached Then
      'We will populate the parameters with what they were

    Else
      'Remove all the nodes except the top node.
      For i As Integer = tvw_TransientJunctionParameters.tvw_Params.Nodes.Count - 1 To 1 Step -1
        tvw_TransientJunctionParameters.tvw_Params.Nodes.RemoveAt(i)
      Next i
      'Clear the parameters in the first node
      tvw_TransientJunctionParameters.tvw_Params.Nodes(0).Nodes.Clear()
      'Resize the tree
      tvw_TransientJunctionParameters.ResizeTree()
    End If

    'Add the Junction, Set the tag to the junction type. Changing the tag will change the legend.
    lst_TransientJunctions.RENVEVIAListAdd(JctLabel, JctObj(JctIndex).Number)
    ' The stored type is compared against on the next add to decide whether the parameters are
    ' kept.
    lst_TransientJunctions.Tag = JctObj(JctIndex).JctType

    DirtyLegend = True
    ' With nothing selected, a repeated click exits at the first check.
    lst_TransientJunctionsSelect.SelectedIndex = -1
    btn_TransientJunctionsRemoveJunction.Enabled = True

    ' The current Y and Y2 choices are read here because both combos are reset to their first item
    ' below.
    ExistingParmeterY = cmb_TransientJunctionsParameter.RENVEVIAListSelectedValue
    ExistingParmeterY2 = cmb_TransientJunctionsParameterY2.RENVEVIAListSelectedValue
    'Save the property settings
    JctsAttachedSaved = New List(Of GraphMultiParms)
    ' This copy of the tree settings is taken before the lists are loaded, so it can be written
    ' back when the type is unchanged.
    JctsAttachedSaved.AddRange(tvw_TransientJunctionParameters.GetGraphs(False))

    'load the lists
    LoadParameterListBoxes(formusageEnum.formusageTransientWHJctData)

    With cmb_TransientJunctionsParameter
      If .Items.Count > 0 Then .SelectedIndex = 0
    End With
    With cmb_TransientJunctionsParameterY2
      If .Items.Count > 0 Then .SelectedIndex = 0
    End With

    If JunctionsAttached Then
      cmb_TransientJunctionsParameter.RENVEVIAListSetSelectedItem(ExistingParmeterY, True)
      cmb_TransientJunctionsParameterY2.RENVEVIAListSetSelectedItem(ExistingParmeterY2, True)
      'Loop through and set the values of the settings in the JctsAttachedSettings
      For K As Integer = 0 To tvw_TransientJunctionParameters.tvw_Params.Nodes.Count - 1
        ' Saved entries are matched to tree nodes by position, so the tree must have no more nodes
        ' than were saved above.
        tvw_TransientJunctionParameters.TreeNodeSetData(tvw_TransientJunctionParameters.tvw_Params.Nodes(K), JctsAttachedSaved(K))
      Next K
    End If

    DirtySet = True
    ValidateMe()


  End Sub

  Private Sub LoadParameterListBoxes(Optional ByRef LoadType As formusageEnum = formusageEnum.formusageAll)

  End Sub

  Private Sub LoadJctsIntoTree()
    Dim i As Integer
    Dim j As Integer

    Dim JctSorted(1) As Integer
    CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetAll, MaxJctIndex, JctSorted, 0)
    lst_TransientJunctionsSelect.RENVEVIAList.Clear()
    With lst_TransientJunctionsSelect

      'Add all the Junctions
      For i = 1 To MaxJctIndex
        ' The sorted array is read from index 1 to MaxJctIndex.
        j = JctSorted(i)
        ' Only junctions with saved transient output can be graphed.
        If JctObj(j).TransientOutput <> 0 Then
          'Add the junction with its number as the tag for identification on passing the data.
          .RENVEVIAListAdd(JctObj(j).NumberAndName(True, 1, False), JctObj(j).Number)
        End If
      Next i
      'Check to see if the list is empty
      If .Items.Count = 0 Then
        ' The placeholder carries -1 and the add button is disabled, so it cannot be added as a
        ' junction.
        .RENVEVIAListAdd("No junction data saved.", -1)
        btn_TransientJunctionsAddJunction.Enabled = False
      End If

    End With
  End Sub

End Class
