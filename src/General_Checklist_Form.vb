' Shows a checklist dialog of integer-keyed text items and reports which keys the user ticked. A
' caller fills FormChkListItems and FormChkListChecked through AddItemToList, then calls
' FinializeLists to bind them into LST_GenCheckList. The two sorted lists hold the same keys and
' are the state every handler reads and updates. Select all/none/invert, the list's selection
' event and the display radio buttons keep FormChkListChecked and the count label in step with the
' check marks. OK rebuilds FormChkListChecked from the checked items and closes with
' DialogResult.OK, and a timer started by SetTimer presses OK by itself after 30 seconds.
Option Strict Off
Option Explicit On

Friend Class General_Checklist_Form
	Inherits System.Windows.Forms.Form

	Private Sub GeneralChkListForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim Keycode As Integer = eventArgs.KeyCode
		' Integer division by &H10000 drops the key code and keeps only the modifier bits of
		' KeyData.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = Keys.K Then
			
		ElseIf Keycode = System.Windows.Forms.Keys.F1 Then 
            ' F1 runs the same path as clicking Help, which also stops the auto-accept timer.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
	End Sub
	
	''' <summary>
	''' These flags are read by ArrangeForm, so a button turned off here also takes up no space in
	''' the button row.
	''' </summary>
	Private mvarShowHelp As Boolean = False
	Private mvarShowCancel As Boolean = True
	Private mvarShowRemember As Boolean = True
	Private mvarShowExplanationLabel As Boolean = True
	
	Friend WriteOnly Property HelpID() As Integer
		Set(ByVal Value As Integer)
			HelpContextID = Value
		End Set
	End Property

    Friend WriteOnly Property ShowHelp() As Boolean
        Set(ByVal Value As Boolean)
            mvarShowHelp = Value
            BTN_Help.Visible = Value
        End Set
    End Property

    Friend WriteOnly Property ShowCancel() As Boolean
        Set(ByVal Value As Boolean)
            mvarShowCancel = Value
            BTN_Cancel.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting False hides the header label, while setting True only stores the flag and leaves the
    ''' label's visibility as it was.
    ''' </summary>
    Friend Property ShowExplanationLabel() As Boolean
        Get
            Return mvarShowExplanationLabel
        End Get
        Set(ByVal Value As Boolean)
            mvarShowExplanationLabel = Value
            If mvarShowExplanationLabel = False Then
                LBL_GeneralCheckListHeader.Visible = False
            End If
        End Set
    End Property
	
	''' <summary>
	''' Lays the buttons out from the right edge of PNL_Buttons leftwards with an 8 pixel gap. For
	''' example, with a panel width of 400 and 75-wide buttons, Help goes to 317, Cancel to 234 and
	''' OK to 151; if Help is off, Cancel takes 317 instead.
	''' </summary>
	Friend Sub ArrangeForm(Optional ByRef MakeFormOnTop As Boolean = False)
        Dim lTopCentered As Integer = LBL_GeneralCheckListHeader.Top + LBL_GeneralCheckListHeader.Height

		Dim cAdjustmentToYHeight As Integer = 3
		Dim yGapBetweenControls As Integer 'space between buttons and controls above
		Dim lButtonsWidth As Integer = PNL_Buttons.Width 'use large size then make smaller
		
        yGapBetweenControls = 8
        Dim lRightAlignedButtonLeft As Integer = PNL_Buttons.Width
		'****************************************
		'Arrange buttons
		Dim LTopAllButtons As Integer
		If mvarShowHelp = True Then
            lRightAlignedButtonLeft = lRightAlignedButtonLeft - yGapBetweenControls - BTN_Help.Width
			BTN_Help.Left = lRightAlignedButtonLeft
		Else
			BTN_Help.Visible = False
		End If
		If mvarShowCancel = True Then
            lRightAlignedButtonLeft = lRightAlignedButtonLeft - yGapBetweenControls - BTN_Cancel.Width
			BTN_Cancel.Left = lRightAlignedButtonLeft
		Else
			BTN_Cancel.Visible = False
        End If
        ' OK is always placed, and it goes last so that it sits left of whichever other buttons
        ' are shown.
        lRightAlignedButtonLeft = lRightAlignedButtonLeft - yGapBetweenControls - BTN_OK.Width

        BTN_OK.Left = lRightAlignedButtonLeft
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		' The timer is stopped first so a pending tick cannot press OK on a form the user has
		' already cancelled.
		TIM_Timer.Enabled = False
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		TIM_Timer.Enabled = False
		
		HelpLinks(HelpContextID).OpenHelpFile()
		
		' Set the focus to the Next Control
		With BTN_OK
			If .Visible And .Enabled Then
				.Focus()
			End If
		End With
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim lKey As Integer
        ' The result is rebuilt from scratch with every key set to False, so any item that is not
        ' in the list when OK is pressed comes back unchecked.
        FormChkListChecked = New SortedList(Of Integer, Boolean)
        For Each lKey In FormChkListItems.Keys
            FormChkListChecked.Add(lKey, False)
        Next

        Dim iItem As AFTListItem
        ' Each checked item's Value is its key, and the SortedList indexer sets that key to True.
        For Each iItem In LST_GenCheckList.CheckedItems
            lKey = iItem.Value
            FormChkListChecked(lKey) = True
        Next

		DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	Private Sub CHK_RememberSelection_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Changing the remember checkbox counts as user activity and cancels the auto-accept.
		TIM_Timer.Enabled = False
	End Sub
	
	Private Sub GeneralCheckListForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		ArrangeForm()
        SetFonts(Me)
	End Sub
	
	Friend Sub ShowFormCenterScreen()
	End Sub
	
	''' <summary>
	''' 30000 ms is 30 seconds; when the timer ticks, the dialog closes exactly as if OK had been
	''' clicked, with the current check marks.
	''' </summary>
	Friend Sub SetTimer()
        TIM_Timer.Interval = 30000
		TIM_Timer.Enabled = True
	End Sub
	
	Private Sub TIM_Timer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_Timer.Tick
        BTN_OK_Click(BTN_OK, New System.EventArgs())
	End Sub

    Private Sub LBL_GeneralTextInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_GeneralCheckListHeader.Click
        ArrangeForm()
    End Sub

    Private LoadFlag As Boolean

    Friend FormChkListItems As SortedList(Of Integer, String)
    Friend FormChkListChecked As SortedList(Of Integer, Boolean)
    ''' <summary>
    ''' -1 is the value when no help context has been assigned through HelpID.
    ''' </summary>
    Friend HelpContextID As Integer = -1

    Private Sub LST_GenCheckList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_GenCheckList.SelectedIndexChanged
        ' FinializeLists sets LoadFlag while it binds and checks items, so these programmatic
        ' changes are not written back into FormChkListChecked.
        If LoadFlag Then Exit Sub
        Dim lkey As Integer = LST_GenCheckList.RENVEVIAListSelectedValue()
        Dim lIsChecked = LST_GenCheckList.RENVEVIAListItemDataIsChecked(lkey)
        FormChkListChecked(lkey) = lIsChecked

        LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count, "Selected:")
    End Sub

    Private Sub BTN_SelectPipes_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_All.Click
        ' CInt(True) is -1 in Visual Basic; stored into the Boolean list it becomes True, and
        ' passed to SetItemChecked it checks the item.
        Dim iTagVal As Integer = CInt(True)
        Dim i As Integer
        With LST_GenCheckList

            .Visible = False

            For i = 0 To .RENVEVIAList.Count - 1
                FormChkListChecked(.RENVEVIAList(i).Value) = iTagVal
                .SetItemChecked(i, iTagVal)
            Next i

            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count, "Selected:")
    End Sub

    Private Sub BTN_Select_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_None.Click
        Dim iTagVal As Integer = CInt(0)
        Dim i As Integer
        With LST_GenCheckList

            .Visible = False

            For i = 0 To .RENVEVIAList.Count - 1
                FormChkListChecked(.RENVEVIAList(i).Value) = iTagVal
                .SetItemChecked(i, iTagVal)
            Next i

            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count, "Selected:")
    End Sub

    Private Sub BTN_Select_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_Invert.Click
        ' Xor with -1 flips every bit, so a checked item's -1 becomes 0 and an unchecked item's 0
        ' becomes -1.
        Dim NewValue As Integer = CInt(True)
        Dim i As Integer
        With LST_GenCheckList

            .Visible = False

            For i = 0 To .RENVEVIAList.Count - 1
                ' FormChkListChecked is updated before SetItemChecked so that both lines read the
                ' same, not yet inverted, check state.
                FormChkListChecked(.RENVEVIAList(i).Value) = CInt(.GetItemChecked(i)) Xor CInt(NewValue)
                .SetItemChecked(i, CInt(.GetItemChecked(i)) Xor CInt(NewValue))
            Next i

            .SelectedIndex = -1
            .Visible = True
        End With
        LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count, "Selected:")
    End Sub
    Private Sub OPT_Display_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Display_All.CheckedChanged
        ' CheckedChanged fires on both radio buttons when the choice changes; acting only for the
        ' one that became checked makes the list reload once rather than twice.
        If CType(sender, System.Windows.Forms.RadioButton).Checked Then
            If EXE_Mode = True Then
                On Error Resume Next
            End If
            ' "Selected" mode removes unchecked rows from the list, and the other mode reloads
            ' every item and restores the check marks.
            If OPT_Display_Selected.Checked Then
                RemoveListBoxUnselectedItems(LST_GenCheckList)
            Else
                LoadAllItemIntoListAndSelect()
            End If
            LST_GenCheckList.SelectedIndex = -1
            LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count)
        End If
    End Sub

    Private Sub OPT_Display_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Display_Selected.CheckedChanged
        If CType(sender, System.Windows.Forms.RadioButton).Checked Then
            If EXE_Mode = True Then
                On Error Resume Next
            End If
            If OPT_Display_Selected.Checked Then
                RemoveListBoxUnselectedItems(LST_GenCheckList)
            Else
                LoadAllItemIntoListAndSelect()
            End If
            LST_GenCheckList.SelectedIndex = -1
            LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count)
        End If
    End Sub

    Private Sub LoadAllItemIntoListAndSelect()
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' The current checks are saved before the reload and applied again afterwards, so
        ' switching back to all items keeps the user's ticks.
        If LoadFlag Then Exit Sub
        Dim lAftListCount As Integer = LST_GenCheckList.RENVEVIAList.Count

        'Get the current checked 
        Dim CurrentCheckedItems As List(Of AFTListItem) = SaveCheckedItemsInList(LST_GenCheckList)
        'Load all values
        LoadItemsIntoList(LST_GenCheckList)
        'Recheck the checked items
        SelectItemsInListfromListOfAFTITems(LST_GenCheckList, CurrentCheckedItems)
        LST_GenCheckList.SelectedIndex = -1
        LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count)
    End Sub
    ''' <summary>
    ''' Adds the items between BindStart and BindEnd, then checks them by key. SortedList Keys(i)
    ''' and Values(i) refer to the same entry, which keeps each text paired with its key.
    ''' </summary>
    Friend Sub LoadItemsIntoList(ByRef LocalList As RENVEVIACheckedListBox)
        LocalList.BindStart()

        Dim i As Integer
        For i = 0 To FormChkListItems.Count - 1
            LocalList.RENVEVIAListAdd(FormChkListItems.Values(i), FormChkListItems.Keys(i))
        Next
        LocalList.BindEnd()
        ' Checks are applied only after BindEnd, once every key is in the list, so each key can be
        ' found.
        For i = 0 To FormChkListChecked.Count - 1
            If FormChkListChecked.Values(i) Then
                LocalList.RENVEVIAListSetCheckedItem(FormChkListChecked.Keys(i))
            End If
        Next
        LBL_Count.Text = BuildSelectedItemCountDescription(LST_GenCheckList, FormChkListItems.Count, "Selected:")

    End Sub

    ''' <summary>
    ''' Creates both lists on first use and adds the same key to each, which keeps the two lists
    ''' aligned.
    ''' </summary>
    Friend Sub AddItemToList(ByVal NewKey As Integer, ByVal NewTextValue As String, ByVal NewItemChecked As Boolean)
        If FormChkListItems Is Nothing Then
            FormChkListItems = New SortedList(Of Integer, String)
        End If
        ' SortedList.Add throws on a duplicate key. Because that happens here, before the second
        ' Add, the checked list never gains a key that the item list lacks.
        FormChkListItems.Add(NewKey, NewTextValue)
        If FormChkListChecked Is Nothing Then
            FormChkListChecked = New SortedList(Of Integer, Boolean)
        End If
        FormChkListChecked.Add(NewKey, NewItemChecked)

    End Sub

    ''' <summary>
    ''' Call this once, after all AddItemToList calls and before the form is shown, to fill
    ''' LST_GenCheckList.
    ''' </summary>
    Friend Sub FinializeLists()
        LoadFlag = True
        LoadItemsIntoList(LST_GenCheckList)
        LoadFlag = False
    End Sub

	
End Class
