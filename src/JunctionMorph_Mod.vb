Option Strict Off
Option Explicit On

Imports Northwoods.Go

Module JunctionMorph_Mod


    ''' <summary>
    ''' Replaces each chosen control valve with a new Orifice or Valve junction and seeds it from
    ''' solved output. Only those two target types get a loss setup below. The output file must
    ''' exist, so every exit after it opens has to close it.
    ''' </summary>
    Friend Sub ControlValveWizard(ByVal MorphToJctType As GlobalDeclarations.JunctionTypeEnum)

        'This is a wizard that takes advantage of the generic morph code to transition
        'control valves to the selective morphed type.

        '1) Verify Output
        '2) Assemble List of eligible junctions
        '2) Query for Control Valve(s) to transform
        '3) Load corresponding output data
        '4) Convert the correct hydraulic output data (friction factor, etc.) to appropriate input loss data (K)
        '5) Report results!


        'Need to save model before morphing.
        If ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            Dim Message As String = "Would you like to have the model saved before changing junction types?"
            Dim MsgBoxResult As DialogResult
            MsgBoxResult = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, FORMMDI)
            If MsgBoxResult = DialogResult.Yes Then
                Dim SaveCancelled As Boolean = False
                Call SaveProjectDialog(SaveCancelled, True)
                If SaveCancelled Then
                    Exit Sub
                End If
            End If
        End If


        ' The file opens before the checklist, so a missing output file aborts before the user
        ' picks anything.
        TransOutFile.OpenFile()

        If TransOutFile.FileIsOpen = False Then
            Dim Message As String = "The output file does not exist. Please run the model first."
            Call ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'Get all Control Valve results - load friction factor.

        Dim FlowArea As New Dictionary(Of Integer, Single)
        Dim CVList As New List(Of Integer)
        Dim SelectedJcts As SortedList(Of Integer, Integer) = New SortedList(Of Integer, Integer)

        For Indx As Integer = 1 To MaxJctIndex
            ' The SortedList keys on junction number, so two control valves with the same number
            ' would make Add throw.
            If JctObj(Indx).JctType = GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE Then
                SelectedJcts.Add(JctObj(Indx).Number, Indx)
            End If
        Next

        Dim ChkListForm As New General_Checklist_Form

        With ChkListForm
            .Text = "Control Valve to Morph to Orifices"
            .LBL_GeneralCheckListHeader.Text = "Select Control Valve to Morph"

            For Indx As Integer = 0 To SelectedJcts.Count - 1
                .AddItemToList(SelectedJcts.Keys(Indx), JctObj(SelectedJcts.Values(Indx)).NumberAndName(True, 1, False), JctObj(SelectedJcts.Values(Indx)).Selected)
            Next


            .FinializeLists()
            Call .ShowDialog(FORMMDI)


            If .DialogResult = Windows.Forms.DialogResult.OK Then
                For Indx As Integer = 0 To .FormChkListChecked.Count - 1
                    If .FormChkListChecked.Values(Indx) Then
                        FlowArea.Add(.FormChkListChecked.Keys(Indx), 0)
                        CVList.Add(.FormChkListChecked.Keys(Indx))
                    End If
                Next
            Else
                'Close output and exit
                TransOutFile.CloseFile()
                Exit Sub
            End If

        End With


        ' Iterates a copy because CVList is changed inside the loop below. With nothing checked,
        ' this is an empty array and every later loop is skipped.
        Dim JctTags(CVList.Count - 1) As Integer
        CVList.CopyTo(JctTags)


        'First, check and see if any junctions are eligible to be merged
        '  i.e. the junction has no child scenarios and is not tagged or part of the boundary
        '  we will delete from the list of morphers and alert the user

        Dim MorphDeniedTagList As New List(Of Integer)

        For Indx = 0 To JctTags.Count - 1
            If CanJctBeMorphed(JctIndexFromTag(JctTags(Indx))) = False Then
                MorphDeniedTagList.Add(JctTags(Indx))
                CVList.Remove(JctTags(Indx))
            End If
        Next

        If MorphDeniedTagList.Count > 0 Then
            Dim Message As String = "The following Control Valves cannot be morphed because dependent child scenarios exist."
            For Indx As Integer = 0 To MorphDeniedTagList.Count - 1
                Message = Message & vbCrLf & JctObj(JctIndexFromTag(MorphDeniedTagList(Indx))).NumberAndName(True, 1, True)
            Next

            Message &= vbCrLf & "Would you like to continue with the other Control Valves?"
            ' The default is No, so pressing Enter does not proceed with a partial set.
            Dim MsgBoxResult As DialogResult = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Question, FORMMDI, , MessageBoxDefaultButton.Button2)
            If MsgBoxResult = DialogResult.No Then
                'Close output and exit
                TransOutFile.CloseFile()
                Exit Sub
            End If
        End If

        ' Only element 1 is used, to match the one-junction call below.
        Dim RetData(1) As Double
        Dim Jcts(1) As Integer

        ' All results are read in this pass, before any junction is replaced, so each lookup sees
        ' the original control valve.
        For Each JctTag In CVList

            Dim JctIndex As Integer = JctIndexFromTag(JctTag)
            ' ReDim without Preserve zeroes both arrays, so a valve whose lookup fills nothing
            ' gets 0 rather than the previous valve's value.
            ReDim RetData(1), Jcts(1)
            Jcts(1) = JctIndex

            Select Case MorphToJctType
                Case JunctionTypeEnum.Orifice
                    Call SolveMod.GetValveSumOutputVars(1, Jcts, RetData, 14, "None", 1, False, -1, True)
                Case JunctionTypeEnum.Valve
                    Call SolveMod.GetValveSumOutputVars(1, Jcts, RetData, 8, "None", 1, False, -1, True)
            End Select


            ' Despite the name, this holds the area read for orifices and the K read for valves.
            ' It is keyed by junction number.
            FlowArea.Item(JctTag) = RetData(1)
        Next

        For Each JctTag In CVList

            Dim JctIndex As Integer = JctIndexFromTag(JctTag)

            'Create and request new junction - do not add to canvas

            Dim NewJctNum As Integer = FindAvailJctNum()
            Dim NewJct As Integer
            ' Reserves the next slot at the end of the junction array before the object is created
            ' there.
            MaxJctIndex += 1
            Dim NewJctIndex As Integer = MaxJctIndex

            Select Case MorphToJctType
                Case JunctionTypeEnum.Orifice
                    Call CreateJctObject("", NewJctIndex, JunctionTypeEnum.Orifice, False, NewJct)
                Case JunctionTypeEnum.Valve
                    Call CreateJctObject("", NewJctIndex, JunctionTypeEnum.Valve, False, NewJct)
            End Select

            JctObj(NewJctIndex).Number = NewJctNum

            'Load icon

            Call LoadAndSetupJctIcon(NewJctIndex, FORMWorkspace.DiagramWS, True)

            'Configure object label

            Call SetupObjectLabel(JctObj(NewJctIndex).GoJunction)
            ' The icon and label are set up before the merge so the merged junction shows the new
            ' type's label.
            JctObj(NewJctIndex).GoJunction.AFTLabel.Text = JctObj(NewJctIndex).LabelText

            JctObj(NewJctIndex).GoJunction.AFTAlignLabel(AFTDiagramAlign.TopCenter)

            Call JctObj(NewJctIndex).UpdateJctLabel()

            'Now merge the existing junction into the new junction

            NewJctNum = FORMWorkspace.MorphJunction(JctObj(JctIndex), JctObj(NewJctIndex), False)
            ' The junction kept by MorphJunction is looked up again from the returned number, so
            ' the settings below go to it and not necessarily to the slot reserved above.
            NewJctIndex = JctIndexFromTag(NewJctNum)

            Select Case MorphToJctType
                Case JunctionTypeEnum.Orifice
                    ' Specify to use Loss Fact in combination with fixed area (in feet) - specified length converted
                    ' to current preferred units)

                    With JctObj(NewJctIndex).JOrifice
                        .OrificeType = OrificeTypeEnum.SimpleSharpInlet
                        .LossType = OrificeLossTypeEnum.OrificeLossK
                        .LossValueUser = 0.6  'Loss factor is for one side
                        .FlowAreaType = DiaAreaInputTypeEnum.AreaInput
                        ' The output area is in square feet and is scaled to the preferred unit.
                        ' For example, 0.05 times a factor of 144 gives 7.2.
                        .FlowArea = FlowArea.Item(JctTag) * Convert_From_Feet(ParameterData.PreferredUnits(GeometryEnum.AreaUnit))
                        .FlowAreaUnits = ParameterData.PreferredUnits(GeometryEnum.AreaUnit)

                        ' Area, type and units are all assigned first so that CalcBaseArea and
                        ' UpdateLossFactor work from the new values.
                        .CalcBaseArea()
                        .UpdateLossFactor(diaChangeEnum.diaInput)

                    End With

                Case JunctionTypeEnum.Valve
                    With JctObj(NewJctIndex).JValve
                        .ValveSource = valveSourceEnum.valveSourceUser
                        .LossType = diaInputTypeEnum.KInput
                        ' The value read with selector 8 is used directly as the user K.
                        .LossValueUser = FlowArea.Item(JctTag)   'Friction factor is really K loss factor
                        .UpdateLossFactor(diaChangeEnum.diaInput)

                    End With
            End Select

            'The following will cure the problem created by attaching arrows to the wrong OBJECT.
            ApplyPipeAndJunctionLayers()


            'Assure that the new junction has not been put just-anywhere-but-on-the-grid
            If FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then
                ' Snaps only when the diagram snaps after drag, because the new junction never got
                ' the mouse-up that would snap it.
                JctObj(NewJctIndex).GoJunction.AFTSnapToGrid(FORMWorkspace.DiagramWS)
            End If

            'Handle change effects 
            Call JctChangeEffect(NewJctIndex)

        Next JctTag

        'Indicate model not solved

        Call SetModelStatus(False, False)

        ' Runs once after every junction is replaced, not per junction.
        Call AutoDefineAll()

        Call FORMMDI.UpdateStatusBarObjectInfo()

        TransOutFile.CloseFile()


    End Sub

    ''' <summary>
    ''' Changes each checked junction to the type chosen in the combo box. No output file is used,
    ''' so the exits here have nothing to close.
    ''' </summary>
    Friend Sub GlobalMorph()

        Dim RetCode As System.Windows.Forms.DialogResult
        Dim NewJctType As GlobalDeclarations.JunctionTypeEnum
        Dim Message As String

        Dim JctsMorphedCnt As Integer = 0


        'Need to save model before morphing.
        If ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            Message = "Would you like to have the model saved before changing junction types?"
            Dim RetCode1 As DialogResult
            RetCode1 = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, FORMMDI)
            If RetCode1 = DialogResult.Yes Then
                Dim SaveCancelled As Boolean = False
                Call SaveProjectDialog(SaveCancelled, True)
                If SaveCancelled Then
                    Exit Sub
                End If
            End If
        End If

        Dim JctsToMorph As List(Of Integer) = New List(Of Integer)

        Dim ChkListForm As New GlobalMorph_Form


        With ChkListForm
            .FormUsage = GlobalMorph_Form.FormUsageEnum.formUsageGlobalMorph
            .SetupFormForGlobalMorph()
            .FinializeLists()
            Call .ShowDialog(FORMMDI)
            'Check output here -- create list
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                For Indx As Integer = 0 To .ChkListChecked.Count - 1
                    If .ChkListChecked.Values(Indx) Then
                        JctsToMorph.Add(.ChkListChecked.Keys(Indx))
                    End If
                Next

                'Get the new morph JunctionType from the combobox selection
                NewJctType = CType(ChkListForm.CMB_ToType.RENVEVIAListSelectedValue, JunctionTypeEnum)

            Else
                ' Cancelling leaves the model untouched.
                Exit Sub
            End If

        End With

        ' Copy for the same reason as in ControlValveWizard, since JctsToMorph shrinks inside the
        ' loop.
        Dim JctTags(JctsToMorph.Count - 1) As Integer
        JctsToMorph.CopyTo(JctTags)


        'First, check and see if any junctions are eligible to be merged
        '  i.e. the junction has no child scenarios and is not tagged or part of the boundary
        '  we will delete from the list of morphers and alert the user

        Dim MorphDeniedTagList As New List(Of Integer)

        For Indx = 0 To JctTags.Count - 1
            Dim JctIndex As Integer = JctIndexFromTag(JctTags(Indx))
            ' An index of 0 means the number was not found, so that junction is treated as not
            ' morphable.
            If JctIndex = 0 OrElse CanJctBeMorphed(JctIndex) = False Then
                MorphDeniedTagList.Add(JctTags(Indx))
                JctsToMorph.Remove(JctTags(Indx))
            End If
        Next

        If MorphDeniedTagList.Count > 0 Then
            Message = "The following junctions cannot be morphed because dependent child scenarios exist."
            For Indx As Integer = 0 To MorphDeniedTagList.Count - 1
                Message = Message & vbCrLf & JctObj(JctIndexFromTag(MorphDeniedTagList(Indx))).NumberAndName(True, 1, True)
            Next

            Message &= vbCrLf & "Would you like to continue with the other junctions?"
            RetCode = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Question, FORMMDI, , MessageBoxDefaultButton.Button2)
            If RetCode = DialogResult.No Then
                Exit Sub
            End If
        End If


        Message = "The new junctions will be permanently disconnected from any ancestor that may exist and the parent junction type will remain unchanged."
        Message &= " The new junctions will be assigned new numbers."
        Message &= vbCrLf & vbCrLf & "This action CANNOT be UNDONE."
        Message &= vbCrLf & vbCrLf & "Do you want to continue with the Global Morph?"

        ' This is a second confirmation because the change cannot be undone. The default is No.
        RetCode = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Question, FORMMDI, , MessageBoxDefaultButton.Button2)

        If RetCode = Windows.Forms.DialogResult.No Then Exit Sub

        For Each JctTag In JctsToMorph



            'Get index here as it is used further down.
            Dim JctIndex As Integer = JctIndexFromTag(JctTag)

            'Create and request new junction - do not add to canvas

            Dim NewJctNum As Integer
            NewJctNum = FindAvailJctNum()
            Dim NewJct As Integer
            MaxJctIndex += 1
            Dim NewJctIndex As Integer = MaxJctIndex

            Call CreateJctObject("", NewJctIndex, NewJctType, False, NewJct)

            JctObj(NewJctIndex).Number = NewJctNum

            'Load icon

            Call LoadAndSetupJctIcon(NewJctIndex, FORMWorkspace.DiagramWS, True)

            'Configure object label

            Call SetupObjectLabel(JctObj(NewJctIndex).GoJunction)
            JctObj(NewJctIndex).GoJunction.AFTLabel.Text = JctObj(NewJctIndex).LabelText

            JctObj(NewJctIndex).GoJunction.AFTAlignLabel(AFTDiagramAlign.TopCenter)

            Call JctObj(NewJctIndex).UpdateJctLabel()


            'Now merge the new junction into the existing junction

            NewJctNum = FORMWorkspace.MorphJunction(JctObj(JctIndex), JctObj(NewJctIndex), False)

            ' Same re-lookup as in ControlValveWizard. The kept junction comes from
            ' MorphJunction's returned number.
            NewJctIndex = JctIndexFromTag(NewJctNum)

            Select Case NewJctType
                Case GlobalDeclarations.JunctionTypeEnum.Orifice
                    'ORIFICE OBJECT IS ALREADY NON-LOGICAL

                Case GlobalDeclarations.JunctionTypeEnum.Valve
                    'VALVE OBJECT IS NOT SIMPLE TO CONVERT TO NON-LOGICAL


            End Select

            'The following will cure the problem created by attaching arrows to the wrong OBJECT.
            Call ApplyPipeAndJunctionLayers()


            'CreateNewJct uses Shift key to prevent snap to grid as MergeJct passes drop location
            'Since this newly created junction did not receive a MouseUp event, it has not yet been
            'snapped to grid, so do here if grid snap is on
            If FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then
                JctObj(NewJctIndex).GoJunction.AFTSnapToGrid(FORMWorkspace.DiagramWS)
            End If

            'Handle visual and other misc changes unique to the new junction type.
            Call JctChangeEffect(NewJctIndex)

            ' Counts only junctions that actually went through the merge, not the denied ones.
            JctsMorphedCnt += 1

        Next JctTag


        'Indicate model not solved

        Call SetModelStatus(False, False)

        Call AutoDefineAll()

        Call FORMMDI.UpdateStatusBarObjectInfo()

        ' Singular wording for exactly one junction. Zero and several use the plural.
        If JctsMorphedCnt = 1 Then
            Message = JctsMorphedCnt.ToString & " junction was changed."
        Else
            Message = JctsMorphedCnt.ToString & " junctions were changed."
        End If

        RetCode = ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Information, FORMMDI)

    End Sub


End Module
