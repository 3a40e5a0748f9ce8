' Builds the arrangement diagram for a tee or wye junction form and handles loading custom library
' data, copying data from another junction, keyboard shortcuts and the checks run when the form
' closes with OK. GetArrangementDiagram and the ComboX/ComboY/LabelX/LabelY lookups all read the
' same Rotation and Flip state, and the flip test also depends on the text of BTN_Flip. LoadFlag
' is shared by the handlers: it is set True around every Load_TeeWyeData call so that control
' events raised while the form refills return early. JctObj(0) serves as a scratch junction while
' copying from another junction, and ToggleHighlightTwice runs after each reload so the highlight
' is re-applied to the new values.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class TeeWye_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm

	'==========================================================
	'   Used to track if window processed or cancelled
	'==========================================================

	'==========================================================
	'   Generate the Control Arrangement Diagram
	'==========================================================
	Private Function GetArrangementDiagram(Tee As Integer) As Bitmap
		' The picture is built in layers: a background, then a base image rotated by Rotation,
		' then the A, B, C, alpha and angle overlays at pixel positions hard-coded for each
		' Rotation, Flip and Tee combination, then the angle image, which may be rotated on its
		' own.
		Dim OutputBitmap As Bitmap, OverlayImage As Bitmap, g As System.Drawing.Graphics
		Dim TX As Single, TY As Single
		Dim PosA As Point, PosB As Point, PosC As Point, PosAlpha As Point, PosCCurve As Point, PosDelta As Point
		Dim RotateFlag As Boolean
		Dim RotAngle As Integer

		' Drawing goes onto a copy of the background image, and that copy is the bitmap returned
		' to the caller.
		OutputBitmap = My.Resources.Tee_Background.Clone
		g = System.Drawing.Graphics.FromImage(OutputBitmap)

		' (64,64) is the pivot of the base image. Translating to it, rotating and translating back
		' turns the base about that point and not about the corner.
		TX = 64
		TY = 64

		g.TranslateTransform(TX, TY)
		' Rotation 1, 2 and 3 give 90, 180 and 270 degrees. Any other value, including 0 and -1,
		' leaves the base unrotated.
		Select Case Rotation
			Case 1 : g.RotateTransform(90)
			Case 2 : g.RotateTransform(180)
			Case 3 : g.RotateTransform(270)
		End Select
		g.TranslateTransform(-TX, -TY)
		' Tee 0 draws the sharp base, 1 the round base, 2 the area-change base (its flipped image
		' when Flip is set) and 3 the wye base. Any other value draws no base.
		Select Case Tee
			Case 0 : g.DrawImage(My.Resources.Tee_Sharp_Base, New Point(0, 0))
			Case 1 : g.DrawImage(My.Resources.Tee_Round_Base, New Point(0, 0))
			Case 2 : If Flip Then
					g.DrawImage(My.Resources.Tee_AreaChange_Flip_Base, New Point(0, 0))
				Else
					g.DrawImage(My.Resources.Tee_AreaChange_Base, New Point(0, 0))
				End If
			Case 3 : g.DrawImage(My.Resources.Tee_Wye_Base, New Point(0, 0))
		End Select
		' The base rotation is undone here so the overlays are drawn unrotated. Their positions
		' are chosen per rotation below instead.
		g.TranslateTransform(TX, TY)
		Select Case Rotation
			Case 1 : g.RotateTransform(-90)
			Case 2 : g.RotateTransform(-180)
			Case 3 : g.RotateTransform(-270)
		End Select
		g.TranslateTransform(-TX, -TY)

		' RotateFlag and RotAngle apply only to the angle image drawn last. They start cleared, so
		' that image is drawn upright unless a case below sets them.
		RotateFlag = False
		RotAngle = 0
		' Rotation -1 is laid out like 0. For a value outside -1 to 3, every position keeps its
		' default of (0,0).
		Select Case Rotation
			Case -1, 0
				'==========================================================
				'   Sets locations of images at rotation 0
				'==========================================================
				PosC = New Point(58, 91)
				' At rotations 0 and 180 the mirrored layout is used only when the button reads
				' "Flip X". At 90 and 270 it needs "Flip Y". Flip on its own does not move the
				' labels.
				If Flip And BTN_Flip.Text = "Flip X" Then
					' A and B positions differ by Tee. For example, in this branch Tee 2 puts B at
					' (16,36), Tee 3 at (19,10) and any other type at (16,26).
					PosA = If(Tee = 3, New Point(100, 15), New Point(100, 30))
					PosB = If(Tee = 2, New Point(16, 36), If(Tee = 3, New Point(19, 10), New Point(16, 26)))
					' PosCCurve is set only for Tee 1, because only the round tee draws the curve
					' text further down.
					If Tee = 1 Then PosCCurve = New Point(4, 60)
					If Tee = 3 Then
						PosAlpha = New Point(58, 20)
						RotateFlag = True
						RotAngle = 135
						PosDelta = New Point(50, 2)
					Else
						PosAlpha = New Point(86, 63)
						RotateFlag = True
						RotAngle = -90
						PosDelta = New Point(85, 58)
					End If
				Else
					PosA = If(Tee = 3, New Point(19, 15), New Point(16, 30))
					PosB = If(Tee = 2, New Point(100, 36), If(Tee = 3, New Point(100, 12), New Point(100, 26)))
					If Tee = 1 Then PosCCurve = New Point(85, 63)
					' The wye's alpha and angle placement is the same in the flipped and unflipped
					' branches at a given rotation.
					If Tee = 3 Then
						PosAlpha = New Point(58, 20)
						RotateFlag = True
						RotAngle = 135
						PosDelta = New Point(50, 2)
					Else
						PosAlpha = New Point(25, 61)
						PosDelta = New Point(11, 58)
					End If
				End If
			Case 1
				'==========================================================
				'   Sets locations of images at rotation 90
				'==========================================================
				PosC = New Point(30, 57)
				If Flip And BTN_Flip.Text = "Flip Y" Then
					PosA = If(Tee = 3, New Point(96, 93), New Point(87, 100))
					PosB = If(Tee = 2, New Point(77, 11), If(Tee = 3, New Point(95, 20), New Point(87, 11)))
					If Tee = 1 Then PosCCurve = New Point(30, 10)
					If Tee = 3 Then
						PosAlpha = New Point(95, 59)
						RotateFlag = True
						RotAngle = 225
						PosDelta = New Point(95, 50)
					Else
						PosAlpha = New Point(55, 88)
						PosDelta = New Point(40, 86)
					End If
				Else
					PosA = If(Tee = 3, New Point(96, 21), New Point(87, 11))
					PosB = If(Tee = 2, New Point(77, 100), If(Tee = 3, New Point(95, 87), New Point(87, 100)))
					If Tee = 1 Then PosCCurve = New Point(30, 85)
					' PosAlpha is preset here, then replaced for the wye (Tee 3) on the next
					' lines.
					PosAlpha = New Point(55, 27)
					If Tee = 3 Then
						PosAlpha = New Point(95, 59)
						RotateFlag = True
						RotAngle = 225
						PosDelta = New Point(95, 50)
					Else
						RotateFlag = True
						RotAngle = 90
						PosDelta = New Point(40, 11)
					End If
				End If
			Case 2
				'==========================================================
				'   Sets locations of images at rotation 180
				'==========================================================
				PosC = New Point(60, 30)
				If Flip And BTN_Flip.Text = "Flip X" Then
					PosA = If(Tee = 3, New Point(24, 95), New Point(16, 87))
					PosB = If(Tee = 2, New Point(100, 72), If(Tee = 3, New Point(96, 90), New Point(100, 82)))
					If Tee = 1 Then PosCCurve = New Point(86, 36)
					PosAlpha = New Point(27, 56)
					If Tee = 3 Then
						PosAlpha = New Point(57, 95)
						RotateFlag = True
						RotAngle = -45
						PosDelta = New Point(49, 96)
					Else
						RotateFlag = True
						RotAngle = 90
						PosDelta = New Point(13, 40)
					End If
				Else
					PosA = If(Tee = 3, New Point(95, 95), New Point(100, 87))
					PosB = If(Tee = 2, New Point(16, 72), If(Tee = 3, New Point(25, 90), New Point(16, 82)))
					If Tee = 1 Then PosCCurve = New Point(4, 36)
					If Tee = 3 Then
						PosAlpha = New Point(57, 95)
						RotateFlag = True
						RotAngle = -45
						PosDelta = New Point(49, 96)
					Else
						PosAlpha = New Point(90, 56)
						RotateFlag = True
						RotAngle = 180
						PosDelta = New Point(86, 42)
					End If

				End If
			Case 3
				'==========================================================
				'   Sets locations of images at rotation 270
				'==========================================================
				PosC = New Point(95, 58)
				If Flip And BTN_Flip.Text = "Flip Y" Then
					PosA = If(Tee = 3, New Point(25, 23), New Point(31, 14))
					PosB = If(Tee = 2, New Point(41, 95), If(Tee = 3, New Point(25, 88), New Point(31, 95)))
					If Tee = 1 Then PosCCurve = New Point(65, 88)
					If Tee = 3 Then
						PosAlpha = New Point(19, 58)
						RotateFlag = True
						RotAngle = 45
						PosDelta = New Point(2, 48)
					Else
						PosAlpha = New Point(60, 27)
						RotateFlag = True
						RotAngle = 180
						PosDelta = New Point(58, 13)
					End If
				Else
					PosA = If(Tee = 3, New Point(25, 90), New Point(31, 100))
					PosB = If(Tee = 2, New Point(41, 11), If(Tee = 3, New Point(25, 18), New Point(31, 11)))
					If Tee = 1 Then PosCCurve = New Point(65, 10)
					' Same pattern as above: a preset alpha position that the wye case overrides.
					PosAlpha = New Point(59, 89)
					If Tee = 3 Then
						PosAlpha = New Point(19, 58)
						RotateFlag = True
						RotAngle = 45
						PosDelta = New Point(2, 48)
					Else
						RotateFlag = True
						RotAngle = -90
						PosDelta = New Point(57, 86)
					End If
				End If
		End Select

		' Each label is drawn in its highlighted form when its selection flag is set, so the
		' diagram shows which item is being edited.
		If A_selected Then
			g.DrawImage(My.Resources.Tee_A_Highlight, PosA)
		Else
			g.DrawImage(My.Resources.Tee_A, PosA)
		End If
		If B_selected Then
			g.DrawImage(My.Resources.Tee_B_Highlight, PosB)
		Else
			g.DrawImage(My.Resources.Tee_B, PosB)
		End If

		If C_selected Then
			g.DrawImage(My.Resources.Tee_C_Highlight, PosC)
		Else
			g.DrawImage(My.Resources.Tee_C, PosC)
		End If

		' The curve text is drawn only for the round tee, which matches the only case where
		' PosCCurve was set.
		If Tee = 1 Then
			g.DrawImage(My.Resources.Tee_Curve_Text, PosCCurve)
		End If

		If Alpha_selected Then
			g.DrawImage(My.Resources.Tee_Alpha_Highlight, PosAlpha)
		Else
			g.DrawImage(My.Resources.Tee_Alpha, PosAlpha)
		End If

		' The angle image is rotated about PosDelta offset by (15,15). For example, at rotation 90
		' unflipped on a non-wye, PosDelta is (40,11), so it turns 90 degrees about (55,26).
		If RotateFlag Then
			g.TranslateTransform(15 + PosDelta.X, 15 + PosDelta.Y)
			g.RotateTransform(RotAngle)
			g.TranslateTransform(-15 - PosDelta.X, -15 - PosDelta.Y)
		End If
		' The transform is not reset because this is the last drawing call before the Graphics
		' object is disposed.
		g.DrawImage(My.Resources.Tee_Angle, PosDelta)
		g.Dispose()

		Return OutputBitmap       'return the result

	End Function

	''' <summary>
	''' Only the change to Checked does anything: it copies the junction's icon rotation and
	''' redraws. Unchecking keeps the current Rotation.
	''' </summary>
	Private Sub CHK_SyncArrangement_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_SyncArrangement.CheckStateChanged
		If CHK_SyncArrangement.CheckState = CheckState.Checked Then
			Rotation = FormJctObj.IconRotation
			ChangeGraphics(False)
		End If
	End Sub

	''' <summary>
	''' Picking a library entry loads that custom junction's data into the form. The "What is this?"
	''' entry opens help instead, and "(None)" does nothing.
	''' </summary>
	Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged

		Dim Index As Integer

		' In EXE_Mode a failing line is skipped and the handler carries on, rather than raising an
		' error.
		If EXE_Mode Then On Error Resume Next
		'=========================================================================
		'   Add Custom content
		'=========================================================================
		If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
			' The list is refilled with LoadFlag True. Selection events raised by that refill then
			' fail the first test above or stop at the LoadFlag check below, so they load nothing.
			HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
			LoadFlag = True
			LoadCustomData(CMB_CustomList, CustomDataRecord.CustomDataObjectEnum.Junction)
			LoadFlag = False
			Exit Sub
		End If

		'=========================================================================
		'   If nothing selected then exit
		'=========================================================================
		If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
			Exit Sub
		End If


		'=========================================================================
		'   If in process of loading then do nothing
		'=========================================================================
		If LoadFlag = True Then Exit Sub
		' LoadFlag is set before the lookup. The failure path clears it here, and on success
		' LoadDataFromCustomObj clears it after the form reloads.
		LoadFlag = True
		'=========================================================================
		'   Otherwise see if we can find it...
		'=========================================================================
		Index = GetCustomCompIndex(CMB_CustomList.Text)
		'=========================================================================
		'   If we cannot find index then we have an error
		'=========================================================================
		If Index <= 0 Then
			' Any index of 0 or less counts as not found, so library entries are expected to start
			' at 1.
			ShowMessage("Could not find specified custom junction type in user library.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			LoadFlag = False
			Exit Sub
		End If
		'=========================================================================
		'   Otherwise load data
		'=========================================================================
		LoadDataFromCustomObj(Index)
	End Sub

	''' <summary>
	''' Steps run in this order: fill the library object, copy it into FormJctObj, snapshot that
	''' state as OriginalCustomData before any form edits, copy the name, transfer optimization
	''' data, release the library data, then reload the controls with LoadFlag held True.
	''' </summary>
	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
		If EXE_Mode Then On Error Resume Next

		With CustomJctObj(CustomIndex)
			LoadFlag = True
			'=========================================================================
			'   Setup default data (from custom object)
			'=========================================================================
			.SetUpCustomData(0)
			' The form's own junction object takes the custom values. The library entry is only
			' read.
			FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))
			'=========================================================================
			'   Now cache original custom data
			'=========================================================================
			OriginalCustomData = FormJctObj.JTeeWye.BuildJctTypeData(True)
			' The name is taken from the library entry directly, separately from
			' SetInternalToCustomJct.
			FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName

			TransferOptimizationData()

			'=========================================================================
			'   Now release any loaded library data
			'=========================================================================
			CustomJctObj(CustomIndex).UnloadCustomData()
			'=========================================================================
			'   Now load form data
			'=========================================================================
			Load_TeeWyeData()
			' LoadFlag is cleared only after Load_TeeWyeData, so control events raised during the
			' refill are ignored.
			LoadFlag = False
			' Toggling twice leaves highlighting on but re-applies it to the freshly loaded
			' controls.
			If HighlightOn = HighligtState.On Then
				ToggleHighlightTwice()
			End If
		End With
	End Sub

	''' <summary>
	''' Typing is swallowed, so this combo can only be changed by picking an item.
	''' </summary>
	Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
		e.Handled = True
	End Sub

	''' <summary>
	''' Copies hydraulic data from the junction picked in the list, or from the parent when the
	''' first item reads "Parent Junction Data".
	''' </summary>
	Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
		Dim TextArea As String
		Dim index As Integer
		Dim idNumber As Integer

		If EXE_Mode Then On Error Resume Next

		' Ignored while the form is loading, which includes the reset of SelectedIndex further
		' down.
		If LoadFlag Then Exit Sub

		TextArea = CMB_SameAs.Text
		If String.IsNullOrEmpty(TextArea) Then
			Exit Sub
		ElseIf TextArea = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
			' For the parent entry the tag passed is 0 and the parent flag is set. The list value
			' is used as the junction index.
			index = CMB_SameAs.RENVEVIAListSelectedValue
			CopyOtherJct(index, 0, True)
		Else
			index = CMB_SameAs.RENVEVIAListSelectedValue
			' Choosing the junction being edited does nothing. That exit also skips the
			' SelectedIndex reset below.
			idNumber = JctObj(index).Number
			If index = CurrentJctIndex Then
				Exit Sub
			Else
				CopyOtherJct(index, idNumber, False)
			End If
		End If
		' Clearing the selection lets the same item be picked again and raise the event again.
		CMB_SameAs.SelectedIndex = -1       'after loading data so this can be selected again.

		'===================================================================================================
		'   If neccessary then resolve highlight (to properly re-highlight this junction and not others)
		'===================================================================================================
		If HighlightOn = HighligtState.On Then
			ToggleHighlightTwice()
		End If

	End Sub

	''' <summary>
	''' JctObj(0) is a scratch junction. It is filled with this form's hydraulic data, the copy
	''' dialog runs, and if the dialog is not cancelled FormJctObj reads the hydraulic data back
	''' from JctObj(0). Numbers, coordinates and connectivity of this junction are not copied.
	''' </summary>
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
		Dim CopyForm As CopyDataFromPipeJct_Form

		If EXE_Mode Then On Error Resume Next
		'=================================================================================================
		'	exit if no index or junction tag number
		'=================================================================================================
		If OtherJctIndex = 0 Then Exit Sub
		If CopyParentData And CurrentJctIndex = 0 Then Exit Sub

		'=====================================================================================================
		'   Now create temporary junction to source data
		'=====================================================================================================
		If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
			JctObj(0) = Nothing         '   Clear existing object just in case
			JctObj(0) = New JunctionCommon    '	Create new junction object
			JctObj(0).InitializeJctType(GlobalDeclarations.JunctionType.jctTeeWye)
		End If
		Transfer_TeeWye_Data(False)
		' Only hydraulic data goes into the scratch object before the dialog opens.
		JctObj(0).CopyMeFrom(Me.FormJctObj, JunctionCommon.CopyTypeEnum.Hydraulic)
		'=====================================================================================================
		'   Now convert to standard junction object on form so we can link to it
		'  (we do it this way rather than simply aliasing to the other junction to avoid
		'	 changing values in the other junction (and only changing this junction).
		'	 In this way the 2 junctions can have different nodes (or other properties).
		'=====================================================================================================
		CopyForm = New CopyDataFromPipeJct_Form
		With CopyForm
			.OtherObjTag = OtherJctTag
			.OtherObjIndex = OtherJctIndex
			'=========================================================================================
			'   Note that we may need to set the type if copying from parent.
			'	Otherwise we limit ability to copy from graphical edits (e.g. enlarge/reduce)
			'	which changes the type and then makes it impossible to get back to the original type.
			'=========================================================================================
			If CopyParentData Then
				' For a parent copy, the dialog is given this junction's current type so that it
				' can still copy after a graphical edit has changed the type.
				.OtherJctType = Me.FormJctObj.JctType
				.ShowJctSameAsParent(Me)
			Else
				.ShowJctSameAs(Me)
			End If
			'=========================================================================================
			'   Now update this junction if it was not cancelled
			'=========================================================================================
			If .Cancelled Then
				'=====================================================================================================
				'   Release temporary junction data (which had been cached for copying into the local fitting object)
				'=====================================================================================================
				If CurrentJctIndex > 0 Then JctObj(0) = Nothing
				CopyForm = Nothing
			Else
				'========================================================================================================
				'   Release temporary junction data (which had been cached for copying into the local fitting object)
				'   Note that not all data is transfer. Particularly do not want to transfer number, coordinates, or
				'	 connectivity (so copy hydraulic and fitting data only)
				'========================================================================================================
				CopyForm = Nothing       'we are done with the form
				' Only hydraulic data comes back. LoadFlag is then held True while the controls
				' refill, so their change events do not act on the copied values.
				FormJctObj.CopyMeFrom(JctObj(0), JunctionCommon.CopyTypeEnum.Hydraulic)
				LoadFlag = True
				Load_TeeWyeData()
				LoadFlag = False
				If CurrentJctIndex > 0 Then
					JctObj(0) = Nothing     'clear out the temporary object
				End If
				'===================================================================================================
				'   If neccessary then resolve highlight (to properly re-highlight this junction and not others)
				'===================================================================================================
				If HighlightOn = HighligtState.On Then
					ToggleHighlightTwice()
				End If
			End If      ' CancelledFlag
		End With
	End Sub

	''' <summary>
	''' Maps position index 0 to 3 to a combo box x pixel. Indices 0 and 2 are both 140, and the
	''' "Flip X" mirror swaps 1 and 3 (258 and 30). Any other index falls through and returns the
	''' Integer default of 0.
	''' </summary>
	Private Function ComboX(ByRef LocX As Integer) As Integer
		If Flip And BTN_Flip.Text = "Flip X" Then
			Select Case LocX
				Case 0 : Return 140
				Case 1 : Return 30
				Case 2 : Return 140
				Case 3 : Return 258
			End Select

		Else
			Select Case LocX
				Case 0 : Return 140
				Case 1 : Return 258
				Case 2 : Return 140
				Case 3 : Return 30
			End Select
		End If

	End Function

	''' <summary>
	''' Maps position index 0 to 3 to a combo box y pixel. "Flip Y" swaps 0 and 2 (233 and 69) and
	''' keeps 1 and 3 at 152. Unflipped, 1 and 3 depend on Rotation: 125 at 0 or -1, 183 at 2,
	''' otherwise 152.
	''' </summary>
	Private Function ComboY(ByRef LocY As Integer) As Integer
		If Flip And BTN_Flip.Text = "Flip Y" Then
			Select Case LocY

				Case 0 : Return 233
				Case 1 : Return 152
				Case 2 : Return 69
				Case 3 : Return 152
			End Select
		Else
			Select Case LocY
				Case 0 : Return 69
				Case 1 : If Rotation = 0 Or Rotation = -1 Then Return 125
					If Rotation = 2 Then Return 183
					Return 152
				Case 2 : Return 233
				Case 3 : If Rotation = 0 Or Rotation = -1 Then Return 125
					If Rotation = 2 Then Return 183
					Return 152
			End Select
		End If

	End Function
	''' <summary>
	''' Label x positions track ComboX but sit left of it: 140 becomes 127, 258 becomes 244 and 30
	''' becomes 14. Unlisted indices return 0.
	''' </summary>
	Private Function LabelX(ByRef LocX As Integer) As Integer
		If Flip And BTN_Flip.Text = "Flip X" Then
			Select Case LocX
				Case 0 : Return 127
				Case 1 : Return 14
				Case 2 : Return 127
				Case 3 : Return 244
			End Select

		Else
			Select Case LocX
				Case 0 : Return 127
				Case 1 : Return 244
				Case 2 : Return 127
				Case 3 : Return 14
			End Select
		End If
	End Function

	''' <summary>
	''' Label y positions are ComboY plus 3 in every case. For example, an unflipped index 1 at
	''' rotation 2 gives 183 + 3 = 186.
	''' </summary>
	Private Function LabelY(ByRef LocY As Integer) As Integer
		If Flip And BTN_Flip.Text = "Flip Y" Then
			Select Case LocY
				Case 0 : Return 236
				Case 1 : Return 155
				Case 2 : Return 72
				Case 3 : Return 155
			End Select
		Else
			Select Case LocY
				Case 0 : Return 72
				Case 1 : If Rotation = 0 Or Rotation = -1 Then Return 128
					If Rotation = 2 Then Return 186
					Return 155
				Case 2 : Return 236
				Case 3 : If Rotation = 0 Or Rotation = -1 Then Return 128
					If Rotation = 2 Then Return 186
					Return 155
			End Select
		End If
	End Function

	'===========================================================
	'   Check specified form data when user clicks OK
	'   to close the form.
	'===========================================================
	Private Function DataOnCloseOK() As Integer

		' Returns -1 when every check passes and CloseFormFlag is still True at the end. It
		' returns 0 when any check sets NotOK or CloseFormFlag has become False by then.
		Dim NotOK As Boolean
		If EXE_Mode Then On Error Resume Next

		DataOnCloseOK = -1 '   Default is "to stay open" for an error condition.

		'===========================================================
		'   Set flag so we can track if user is manually closing
		'   via the close button or automatically closing via
		'   the 'Okay' Button
		'===========================================================
		CloseFormFlag = True

		'===========================================================
		'   Preset flag for 'NotOK'
		'===========================================================
		NotOK = False
		'===========================================================
		'   If we have an error in the data then
		'   Quit and don't close the form.
		'===========================================================

		If CurrentJctIndex > 0 Then
			' Only an existing junction's number is checked. A blank box is refilled from the
			' stored junction rather than treated as an error.
			If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
				TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
			Else
				ChkJctNum(Me, NotOK)
			End If
		End If

		' Each Check call below can set NotOK. The checks all run, so every failing field gets its
		' own check before the result is decided.
		CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", NotOK, True)

		CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, NotOK, True, "")

		' The pipe angle must lie between 15 and 165 inclusive. The design factor must be greater
		' than 0, with no upper limit.
		CheckParameterMagnitude(TXT_Angle, "Pipe Angle", 15, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 165, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NotOK, False, True, "")

		CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NotOK, False, True, "")
		'===========================================================
		'   If no close button clicked then data OK and we
		'	must transfer data
		'===========================================================
		If CloseFormFlag = False Then NotOK = True
		If NotOK Then Return 0

	End Function

	''' <summary>
	''' A double-click on the form acts as pressing F2, which toggles highlighting.
	''' </summary>
	Private Sub TeeWyeForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		TeeWyeForm_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub

	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		' The icon size label and combo are enabled or disabled together with the default-size
		' checkbox.
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		' When unchecked, the combo is preset to the workspace junction icon size. If the lookup
		' throws, the current selection is kept.
		If CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
			Try
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
			Catch ex As Exception

			End Try
		End If
	End Sub

	Private Sub TeeWyeForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If Not EXE_Mode Then
			' Outside EXE_Mode, Ctrl+Shift+Alt+left Windows key starts TIM_Spin, and any other key
			' stops it.
			If eventArgs.Control And eventArgs.Shift And eventArgs.Alt And eventArgs.KeyCode = Keys.LWin Then
				TIM_Spin.Enabled = True
				TIM_Spin.Start()

			Else
				TIM_Spin.Enabled = False
				TIM_Spin.Stop()

			End If
		End If

		' Key code 113 is F2. It toggles HighlightOn and calls the main menu highlight option when
		' the new state differs from ParameterData.Highlight.
		If KeyCode = 113 Then
			HighlightOn = Not HighlightOn
			If HighlightOn <> ParameterData.Highlight Then
				FORMMDI.MNU_OptionsHighlight(True)
			End If
			Dim HighlightColor As Color, BackColor As Color
			If HighlightOn = HighligtState.On Then
				HighlightColor = GetHighlightColor()
				BackColor = HighlightColor
			Else
				HighlightColor = SystemColors.Window
				BackColor = SystemColors.Control
			End If
			' Only the elevation and angle boxes are recoloured here. ValidateControlInputs then
			' runs on the new state.
			TXT_Elevation.BackColor = HighlightColor
			TXT_Angle.BackColor = HighlightColor
			ValidateControlInputs()
		Else
			'===========================================================================================
			'   If CTRL - K, then do not take any action. CTRL - K Used for combining junctions.
			'	 Allow it to propogate up to parent to handle
			'===========================================================================================
			If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
				Return
			ElseIf KeyCode = Keys.F5 And MaxJctIndex > 1 And Not FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
				Select Case eventArgs.Modifiers
					Case Keys.Control
						JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
					Case Keys.Shift
						JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
					Case Keys.Shift Or Keys.Control
						JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
					Case Else
						JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
				End Select
				BTN_Jump_Click(BTN_Jump, New EventArgs())
				' KeyCode is cleared after a jump or help request. It is a local copy, so the
				' event arguments are unchanged.
				KeyCode = 0
			ElseIf KeyCode = Keys.F1 Then
				BTN_Help_Click(BTN_Help, New EventArgs())
				KeyCode = 0
			End If
		End If
	End Sub

	''' <summary>
	''' Resets the result and jump targets, sets up the tab icons and arranges the controls. Default
	''' junction data is loaded last, into the arranged form.
	''' </summary>
	Private Sub SetupFormBeforeLoad()
		Cancelled = False                           'set default value
		JumpToJctIndex = 0
		JumpToPipeIndex = 0
		If AFTListBoxesInitialized = False Then Me.ForeColor = SystemColors.WindowText
		FRM_TransCalcMethod.Visible = False
		SetFormObj()

		'=========================================================================
		'   Now set up tab icons
		'=========================================================================
		SetTabIconImages()
		TAB_Specs.ImageList = TabIcons
		'=========================================================================
		'   Arrange form objects properly
		'=========================================================================
		ArrangeForm()
		New_JctLoad()               'load default data

	End Sub

	''' <summary>
	''' Declared WithEvents so the Handles clauses above attach to these controls.
	''' </summary>
	Public WithEvents CMB_CustomList As RENVEVIAComboBox
	Public WithEvents CMB_SameAs As RENVEVIAComboBox
	Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
	Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents CMB_IconSize As RENVEVIAComboBox
	Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
	Public WithEvents LBL_IconSize As System.Windows.Forms.Label
	Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
