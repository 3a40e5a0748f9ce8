' Edits one annotation, or a group of them, with a live preview in DiagramAn. ShowAnnotation
' (opened from a diagram) or ShowManagerAnnotation (opened from the manager, group edit when
' ObjIndex is 0) calls LoadStaticInfo to fill the lists, then LoadObjData to copy an Annotation
' into the controls and build the preview copy GoAnnot. Control handlers then write each change
' into GoAnnot and ColorsDefined. On OK, TransferAnnotationData reads the controls and GoAnnot
' back into an Annotation. BTN_OK_Click then either fans a template out through GlobalAnnotEdit or
' updates one stored annotation and moves its drawing object into the owning diagram.
Option Strict Off
Option Explicit On
Imports Northwoods.Go.Draw
Imports Northwoods.Go
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Friend Class Annotation_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The drawing object being edited on its diagram. On OK its position, size, line end points
	''' and image and text options are copied onto the stored annotation, because the preview's box
	''' always sits in a fixed display frame.
	''' </summary>
	Friend CurrentGoAnnotation As AFTView_Annotation
	''' <summary>
	''' Used as the view key for IsAnnotationInScenario, ImageIndex and CreateVSDrawObj, and
	''' compared with an annotation's OwnerForm in BTN_OK_Click.
	''' </summary>
	Friend ParentFormType As Integer 'Workspace or Visual Report
	''' <summary>
	''' Zero means a new annotation (ShowAnnotation) or a group edit (ShowManagerAnnotation);
	''' otherwise it is an index into ComponentData.AnnotationMgr. BTN_OK_Click sets it to
	''' NumAnnotations after CreateNew, then looks it up again from the drawing object.
	''' </summary>
	Friend ObjIndex As Integer
	Friend AnchorX As Single 'TrueX2 value
	Friend AnchorY As Single 'TrueY2 Value
	Friend StretchX As Single
	Friend StretchY As Single
	
	''' <summary>
	''' Picks the window title and the commit path. formUsageGlobalEdit sends OK to GlobalAnnotEdit
	''' and changes how TransferAnnotationData fills in scenarios for temporary objects.
	''' </summary>
	Private Enum formusageEnum
		formUsageWorkspace = 1
		formUsageVisualReport = 2
		formUsageManagerEdit = 3
		formUsageGlobalEdit = 4
	End Enum
	'General Variables
	Private ColorsDefined(3) As System.Drawing.Color 'this array stores the 4 colors selected; Annotation Border Color=0, Annotation Fill Color=1 , Annotation Text Color = 2, line Color = 3
	''' <summary>
	''' Receives the loaded font. The font that gets saved is read from GoAnnot.TextFont, which
	''' BTN_Fonts_Click updates.
	''' </summary>
	Private LocalAnnotationFont As System.Drawing.Font
	''' <summary>
	''' The preview object in DiagramAn. LoadObjData replaces it with a Copy of the annotation's
	''' drawing object, so edits only reach the stored annotation on OK. For a new annotation,
	''' BTN_OK_Click passes it to CreateNew.
	''' </summary>
	Private GoAnnot As AFTView_Annotation = New AFTView_Annotation
    ''' <summary>
    ''' Set by ShowAnnotation or ShowManagerAnnotation before the form is used; BTN_OK_Click and
    ''' TransferAnnotationData branch on it.
    ''' </summary>
    Private mvarFormUsageType As formusageEnum    'Contains type of annotation being edited
    ''' <summary>
    ''' Filled only for a group edit. GlobalAnnotEdit reads it as 1-based annotation indices and
    ''' skips entries that are 0 or less. ShowManagerAnnotation drops it once ShowDialog returns.
    ''' </summary>
    Private mvarEditAnnotList As DynamicArray    'When editing a group of annotations, this stores the annotations to be edited
    'local annotation object used for showing the annotation as it is being edited in the globa editor
    Friend TempAnnotation As Annotation
	''' <summary>
	''' 1 for workspace and 2 for visual report, set in ShowAnnotation and, from the stored note, in
	''' a single-note ShowManagerAnnotation. These match the Case 1 and Case 2 branches in
	''' BTN_OK_Click.
	''' </summary>
	Dim OwnerForm As Integer
    ''' <summary>
    ''' Builds a template annotation from the controls, with IsTempObj so it is anchored to the
    ''' workspace, and shows it in CopyDataFromPipeJct_Form. Only if that form returns OK is the
    ''' template copied, through that form's GRD_SpecificPipeChanges grid, onto every listed
    ''' annotation. Runs only from BTN_OK_Click in group-edit mode.
    ''' </summary>
    Private Sub GlobalAnnotEdit()
        Dim TempIndex As Integer
        Dim EditAnnotationCtr As Integer


        ' A fresh annotation with its own drawing object, so the template never changes any stored
        ' annotation.
        TempAnnotation = New Annotation(New AFTView_Annotation)
        TransferAnnotationData(TempAnnotation, True)
        With New CopyDataFromPipeJct_Form
            .OtherObjTag = 0
            .OtherObjIndex = 0
            .ShowAnnotationSameAs(Me, TempAnnotation)
            ' DialogResult is read right after ShowAnnotationSameAs returns; anything other than
            ' OK leaves every listed annotation unchanged.
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ' The loop runs from 1 to NumElements, so the list is treated as 1-based; an empty
                ' list copies nothing.
                For EditAnnotationCtr = 1 To mvarEditAnnotList.NumElements
                    TempIndex = mvarEditAnnotList(EditAnnotationCtr)
                    If TempIndex > 0 Then
                        ComponentData.AnnotationMgr.Annotation(TempIndex).CopyDataFromGrid(TempAnnotation, .GRD_SpecificPipeChanges)
                    End If
                Next EditAnnotationCtr
            End If
        End With

    End Sub


	''' <summary>
	''' Copies one annotation into the controls and rebuilds the preview. Called by
	''' ShowManagerAnnotation, ShowAnnotation and CMD_UseDefault_Click, always after LoadStaticInfo
	''' has filled the lists it selects from. With On Error Resume Next, a failing assignment is
	''' skipped and the remaining controls still load.
	''' </summary>
	Private Sub LoadObjData(ByRef TempAnnotObj As Annotation)

		On Error Resume Next
		With TempAnnotObj
			'anchor annotation object
			Select Case .AnchorType
				Case Annotation.AnnotationAnchorTypeEnum.Pipe
					OPT_AnchorTo_Junction.Checked = True 'anchor to junction
					Dim Junctionindex As Integer
					Junctionindex = JctIndexFromTag(.AnchorObjectTag)
					' The stored tag is turned into an object index, then RENVEVIAListGetIndex
					' finds the combo position whose item value equals that index.
					CMB_AnchorJct.SelectedIndex = CMB_AnchorJct.RENVEVIAListGetIndex(Junctionindex)
				Case Annotation.AnnotationAnchorTypeEnum.Junction
					OPT_AnchorTo_Pipe.Checked = True 'Anchor to pipe
					Dim PipeIndex As Integer
					PipeIndex = PipeIndexFromTag(.AnchorObjectTag)
					CMB_AnchorPipe.SelectedIndex = CMB_AnchorPipe.RENVEVIAListGetIndex(PipeIndex)
				Case Else
					OPT_AnchorTo_Workspace.Checked = True 'anchor to workspace
			End Select

            ' ShowOnVR is numeric here; any nonzero value checks the box.
            CHK_ShowOnVR.Checked = (.ShowOnVR <> 0)

            'Scenario Tab
            If .ShowInAllScenarios <> 0 Then
                ' Setting this option runs OPT_ShowOnlyIn_All_CheckedChanged, which clears and
                ' disables the scenario list.
                OPT_ShowOnlyIn_All.Checked = True
            Else
                OPT_ShowOnlyIn_These.Checked = True
                Dim j As Integer
                ' Each scenario in the list is checked when the annotation belongs to it for the
                ' current ParentFormType.
                For j = 0 To LST_ShowInScenario.RENVEVIAList.Count - 1
                    If TempAnnotObj.IsAnnotationInScenario(ParentFormType, LST_ShowInScenario.RENVEVIAList(j).Name) Then
                        LST_ShowInScenario.SetItemChecked(j, True)
                    End If
                Next j

                'If there is only one scenario in the scenario list,
                'see if the annotation is assigned to that scenario
                If LST_ShowInScenario.CheckedItems.Count = 1 Then
                    ' When exactly one scenario is checked and it is the current one, the Current
                    ' option is chosen instead. Its handler clears the list and checks only the
                    ' current scenario again.
                    If LST_ShowInScenario.RENVEVIAListItemDataIsChecked(ComponentData.ScenarioMgr.CurrentPathName) Then OPT_ShowOnlyIn_Current.Checked = True
                End If
            End If

            'text Tab
            CHK_ShowText.Checked = .TextShow
            ' The code uses the slots as 0 text, 1 border, 2 shape fill and 3 line.
            ' TransferAnnotationData reads them back with the same numbers.
            ColorsDefined(0) = .TextColor
            LocalAnnotationFont = .TextFont
            'border Tab
            CHK_ShowTextBox.Checked = .ShapeShow
            ' Shape, border-style and line-style items are loaded with values equal to their
            ' positions, so the SelectedIndex that TransferAnnotationData stores equals the value
            ' found here. For example, Rounded Rectangle is value 2 at position 2.
            CMB_Shape.SelectedIndex = CMB_Shape.RENVEVIAListGetIndex(.Shape)
            CMB_BorderStyle.SelectedIndex = CMB_BorderStyle.RENVEVIAListGetIndex(.BorderStyle)
            ' A TrackBar rejects a value outside its Minimum and Maximum. Under On Error Resume
            ' Next that assignment is skipped, but the label on the next line still shows the
            ' stored number.
            tbWidth.Value = .BorderThickness
            lblWidth.Text = .BorderThickness
            ColorsDefined(1) = .BorderColor
            ColorsDefined(2) = .ShapeColor
            tbRad.Value = .BorderCornerRadius
            'line Tab
            CHK_ShowLine.Checked = .LineShow
            CMB_LineStyle.SelectedIndex = CMB_LineStyle.RENVEVIAListGetIndex(.LineStyle)
            tbLineThick.Value = .LineThickness
            lblLineWidth.Text = .LineThickness
            ColorsDefined(3) = .LineColor
            CHK_StartArrow.Checked = .ArrowAtStart
            CHK_EndArrow.Checked = .ArrowAtEnd
            tbArrowsize.Value = .ArrowSize
            lblArrowSize.Text = .ArrowSize


            'Image Tab
            txt_ImagePath.Text = .Image

            ' The line is copied as well, so the preview's line can be moved without touching the
            ' stored line. The box is then set to 256 by 160 at (32, 32) and made fixed so it
            ' cannot be dragged in the preview.
            GoAnnot = CType(TempAnnotObj.GoAnnotation.Copy, AFTView_Annotation)
            GoAnnot.Line = CType(TempAnnotObj.GoAnnotation.Line.Copy, AFTDiagramAnnotationLine)
            GoAnnot.Top = 32
            GoAnnot.Left = 32
            GoAnnot.Width = 256
            GoAnnot.Height = 160
            GoAnnot.Selectable = False
            GoAnnot.Resizable = False
            GoAnnot.Movable = False

            'always in ws coordinates
            GoAnnot.Line.SetPoint(1, New PointF(160, 192))
            ' Point 1 at (160, 192) is the box's bottom centre: 32 + 256 / 2 = 160 across and 32 +
            ' 160 = 192 down. That matches the BottomCenter lock, and point 0 sits 96 units below
            ' it.
            GoAnnot.Line.lockedalign = ContentAlignment.BottomCenter
            GoAnnot.Line.SetPoint(0, New PointF(160, 288))

            DiagramAn.ShowHorizontalScrollBar = CType(0, GoViewScrollBarVisibility)
            DiagramAn.ShowVerticalScrollBar = CType(0, GoViewScrollBarVisibility)
            ' Takes the workspace grid style so the preview looks like the workspace.
            DiagramAn.GridStyle = FORMWorkspace.DiagramWS.GridStyle
            ' The line is added before the box, so the box paints over the line's end where they
            ' meet.
            DiagramAn.Document.Add(GoAnnot.Line)
            DiagramAn.Document.Add(GoAnnot)

            ' Zorder 0 means top and any other value means bottom; TransferAnnotationData writes 0
            ' or -1 to match.
            If .Zorder = 0 Then
                rbOrderBottom.Checked = False
                rbOrderTop.Checked = True
            Else
                rbOrderBottom.Checked = True
                rbOrderTop.Checked = False
            End If

            chkAspect.Checked = .ImageKeepAspectRatio
            chkStretch.Checked = .ImageStretch
            chkAlign.Value = .TextAlignment
            txtLabel.Text = .Text
            ' The stored lock alignment replaces the BottomCenter set above, both in the chooser
            ' and on the preview line.
            chkStartPoint.Value = .GoAnnotation.Line.lockedalign
            GoAnnot.Line.lockedalign = .GoAnnotation.Line.lockedalign
            txt_Name.Text = .Name
            chk_AllowSelect.Checked = .WorkspaceAllowSelect

		End With
	End Sub
	
	
	''' <summary>
	''' Fills the anchor combos, the three style lists and the scenario list. It must run before
	''' LoadObjData, which selects items by value in these lists. Outside EXE_Mode, errors are
	''' raised to the caller instead of being skipped.
	''' </summary>
	Private Sub LoadStaticInfo()
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		'load comboboxes
		Junction_Mod.LoadJctsIntoCombo(CMB_AnchorJct, 0, False, 0, False, False, True, True)
		Pipe_Mod.LoadPipesIntoCombo(CMB_AnchorPipe, False)
		'set selected index to first item in list
		With CMB_AnchorJct
			' Guards against an empty list, where setting SelectedIndex to 0 would raise an error.
			If .Items.Count > 0 Then
                .SelectedIndex = 0
            End If
        End With
		With CMB_AnchorPipe
			If .Items.Count > 0 Then
                .SelectedIndex = 0
            End If
        End With
		
		' Values 0 to 4 match positions; CMB_LineStyle_SelectedIndexChanged and
		' TransferAnnotationData use SelectedIndex directly.
		With CMB_LineStyle
			.BindStart()
			.RENVEVIAListAdd("Solid", 0)
			.RENVEVIAListAdd("Dash", 1)
			.RENVEVIAListAdd("Dot", 2)
            .RENVEVIAListAdd("Dash-Dot", 3)
            .RENVEVIAListAdd("Dash-Dot-Dot", 4)
            .BindEnd()
            .SelectedIndex = 0
		End With
		
		With CMB_BorderStyle
            .BindStart()
			.RENVEVIAListAdd("Solid", 0)
            .RENVEVIAListAdd("Dash", 1)
            .RENVEVIAListAdd("Dot", 2)
            .RENVEVIAListAdd("Dash-Dot", 3)
            .RENVEVIAListAdd("Dash-Dot-Dot", 4)
            .BindEnd()
            .SelectedIndex = 0
		End With
		
		' Only this list is cleared before filling. Value 2 is the one
		' CMB_Shape_SelectedIndexChanged uses to enable the corner radius.
		With CMB_Shape
            .BindStart()
			.RENVEVIAList.Clear()
            .RENVEVIAListAdd("Rectangle", 0)
            .RENVEVIAListAdd("Ellipse", 1)
            .RENVEVIAListAdd("Rounded Rectangle", 2)
			.BindEnd()
            .SelectedIndex = 0
        End With
		
		'load scenario checked list box
		ComponentData.ScenarioMgr.LoadScenariosIntoList(LST_ShowInScenario, 0)
	End Sub
	
	''' <summary>
	''' ObjIndex must be set before this call. With 0, a blank annotation supplies defaults and
	''' LocalList names the annotations to edit. Otherwise the stored annotation is loaded, and its
	''' OwnerForm decides which diagram receives it on OK. The form is shown modally here, so
	''' BTN_OK_Click runs before this method returns.
	''' </summary>
	Friend Sub ShowManagerAnnotation(ByRef LocalList As DynamicArray)
		Dim AnnotationObj As Annotation
		
		LoadStaticInfo()
		If EXE_Mode Then
			On Error Resume Next
		End If

		If ObjIndex = 0 Then
			'Editing a group of annotations
			AnnotationObj = New Annotation(New AFTView_Annotation)
			Me.Text = "Global Annotation Edit"
			mvarFormUsageType = formusageEnum.formUsageGlobalEdit
			mvarEditAnnotList = New DynamicArray
			mvarEditAnnotList.CopyArrayFrom(LocalList)
		Else
			' Kept so BTN_OK_Click can copy the diagram object's geometry onto the stored
			' annotation.
			CurrentGoAnnotation = ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation
			AnnotationObj = ComponentData.AnnotationMgr.Annotation(ObjIndex)
			OwnerForm = AnnotationObj.OwnerForm
			Me.Text = "Edit Annotation"
			mvarFormUsageType = formusageEnum.formUsageManagerEdit
		End If

		' LoadObjData selects items by value in lists that LoadStaticInfo has already filled
		' above.
		LoadObjData(AnnotationObj)

		'Text showing is always set
		If ObjIndex = 0 Then
			CHK_ShowText.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		AnnotationObj = Nothing
		' Blocks until the form closes; the edit list stays valid for GlobalAnnotEdit until then.
		ShowDialog()
		mvarEditAnnotList = Nothing

	End Sub
	
	''' <summary>
	''' Writes the control state and the preview's text and font into NewAnotObj. With IsTempObj,
	''' used by GlobalAnnotEdit and CMD_SetAsDefault_Click, the anchor is always Workspace; outside
	''' a group edit, scenarios are also set to all. BTN_OK_Click calls it without IsTempObj for the
	''' real annotation.
	''' </summary>
	Private Sub TransferAnnotationData(ByRef NewAnotObj As Annotation, Optional ByRef IsTempObj As Boolean = False)
		Dim AnchorObjectIndex As Integer
        Dim AnchorType, AnchorObjType, AnchorX1, AnchorY1, AnchorX2, AnchorY2, AnchorLineX1, AnchorLineY1, AnchorLineX2, AnchorLineY2 As Integer
        Dim ScenarioIndex As Integer
		
        If EXE_Mode Then
            On Error Resume Next
        End If

        With NewAnotObj
            If IsTempObj = False Then
				AnchorType = .AnchorType
				AnchorObjType = .AnchorObjectTag
				AnchorX1 = .TrueX1
				AnchorY1 = .TrueY1
				AnchorX2 = .TrueX2
				AnchorY2 = .TrueY2
				AnchorLineX1 = .TrueLineX1
				AnchorLineY1 = .TrueLineY1
				AnchorLineX2 = .TrueLineX2
                AnchorLineY2 = .TrueLineY2
            End If
        End With

        ' The owner view comes from this form, not from the object, so the owner is rewritten on
        ' each save.
        NewAnotObj.OwnerForm = OwnerForm

        ' Reverse of the mapping in LoadObjData: the junction option stores Pipe and the pipe
        ' option stores Junction.
        If OPT_AnchorTo_Workspace.Checked Then
			NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Workspace
		ElseIf OPT_AnchorTo_Junction.Checked Then 
            NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Pipe
        ElseIf OPT_AnchorTo_Pipe.Checked Then
			NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Junction
		End If

        If IsTempObj Then
            NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Workspace
        End If

        ' Falls back to Workspace when the chosen combo has no selection. For example, the
        ' junction option with an empty junction list stores Workspace with tag 0, so no anchor
        ' points at a missing object.
        If NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Workspace Then
			NewAnotObj.AnchorObjectTag = 0
			AnchorObjectIndex = 0
        ElseIf (NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Pipe) And (CMB_AnchorJct.SelectedIndex >= 0) Then	 
            ' The combo item value is an index into JctObj. The stored tag is that object's
            ' Number, which LoadObjData turns back into an index with JctIndexFromTag.
            AnchorObjectIndex = CMB_AnchorJct.RENVEVIAListSelectedValue
            NewAnotObj.AnchorObjectTag = JctObj(AnchorObjectIndex).Number
        ElseIf (NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Junction) And (CMB_AnchorPipe.SelectedIndex >= 0) Then
            AnchorObjectIndex = CMB_AnchorPipe.RENVEVIAListSelectedValue
            NewAnotObj.AnchorObjectTag = PipeObj(AnchorObjectIndex).Number
        Else
            NewAnotObj.AnchorType = Annotation.AnnotationAnchorTypeEnum.Workspace
            NewAnotObj.AnchorObjectTag = 0
            AnchorObjectIndex = 0
        End If


        ' Text Tab
        NewAnotObj.TextShow = CHK_ShowText.Checked
        ' Store Text's current color
        NewAnotObj.TextColor = ColorsDefined(0)
        ' Font and text come from the preview, which BTN_Fonts_Click and the txtLabel handlers
        ' keep up to date.
        NewAnotObj.TextFont = GoAnnot.TextFont
        ' Store Text's current text, may be different from text in original Annotation item being edited
        NewAnotObj.Text = GoAnnot.Text
        ' border Tab

        NewAnotObj.ShapeShow = CHK_ShowTextBox.Checked
        ' SelectedIndex equals the item value because these lists were loaded in value order.
        NewAnotObj.Shape = CMB_Shape.SelectedIndex
        NewAnotObj.BorderStyle = CMB_BorderStyle.SelectedIndex
        NewAnotObj.BorderThickness = tbWidth.Value
        ' Store Border's current color in new Annotation object
        NewAnotObj.BorderColor = ColorsDefined(1)
        ' Store fill's current color in new Annotation object
        NewAnotObj.ShapeColor = ColorsDefined(2)

        NewAnotObj.BorderCornerRadius = tbRad.Value

        ' Line Tab
        ' Store Line's current visibility and Arrow info in New Annotation obj
        NewAnotObj.LineShow = CHK_ShowLine.Checked
        NewAnotObj.LineStyle = CMB_LineStyle.SelectedIndex
        NewAnotObj.LineThickness = tbLineThick.Value
        ' Store Line's current color
        NewAnotObj.LineColor = ColorsDefined(3)

        NewAnotObj.ArrowAtStart = CommonControls.IsCheckBoxChecked(CHK_StartArrow)
        NewAnotObj.ArrowAtEnd = CommonControls.IsCheckBoxChecked(CHK_EndArrow)
        NewAnotObj.ArrowSize = tbArrowsize.Value
        NewAnotObj.ShowOnVR = CommonControls.IsCheckBoxChecked(CHK_ShowOnVR)

        ' Image Tab
        NewAnotObj.Image = txt_ImagePath.Text

        'Ordering Tab
        If rbOrderTop.Checked Then
            ' 0 marks top and -1 bottom; LoadObjData treats any nonzero value as bottom.
            NewAnotObj.Zorder = 0
        Else
            NewAnotObj.Zorder = -1
        End If

        ' Scenario Tab
        If IsTempObj = True And mvarFormUsageType <> formusageEnum.formUsageGlobalEdit Then
            'Temp annotation format dialog, where we want to persist this information
            NewAnotObj.ShowInAllScenarios = True
            ' A temporary object outside a group edit is always saved as shown in every scenario,
            ' with no scenario list.
            NewAnotObj.NumScenariosShown = 0
        ElseIf OPT_ShowOnlyIn_All.Checked Or LST_ShowInScenario.SelectedIndices.Count = LST_ShowInScenario.Items.Count Then
            NewAnotObj.ShowInAllScenarios = True
            NewAnotObj.NumScenariosShown = 0
        ElseIf OPT_ShowOnlyIn_Current.Checked Then
            NewAnotObj.ShowInAllScenarios = False
            NewAnotObj.ClearAllScenarios()
            NewAnotObj.AddScenario(ComponentData.ScenarioMgr.CurrentPathName)
        Else
            ' Otherwise the scenario list is rebuilt from the checked items, matched by name. With
            ' none checked, the annotation is saved for no scenario.
            NewAnotObj.ShowInAllScenarios = False
            NewAnotObj.ClearAllScenarios()
            For ScenarioIndex = 0 To LST_ShowInScenario.Items.Count - 1
                If LST_ShowInScenario.GetItemChecked(ScenarioIndex) Then
                    NewAnotObj.AddScenario(LST_ShowInScenario.RENVEVIAList(ScenarioIndex).Name)
                End If
            Next ScenarioIndex
        End If

        'assign name - always in workspace
        NewAnotObj.Name = txt_Name.Text.Trim
        'allow select - always in workspace
        NewAnotObj.WorkspaceAllowSelect = chk_AllowSelect.Checked
    End Sub

	Private Sub BTN_None_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_None.Click
		CommonControls.ListSelect(0, LST_ShowInScenario, True)
	End Sub
	
	Private Sub BTN_SelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectAll.Click
		CommonControls.ListSelect(-1, LST_ShowInScenario, True)
	End Sub
	
    ''' <summary>
    ''' After a Yes, builds a temporary annotation from the controls, serialises it with BuildData
    ''' and writes it as the user default. CMD_UseDefault_Click reads it back. Because it is
    ''' temporary, the saved default always has a workspace anchor.
    ''' </summary>
    Private Sub CMD_SetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_SetAsDefault.Click
        Dim NewAnnotationObj As Annotation
        Dim PromptString As String

        If EXE_Mode Then
            On Error Resume Next
        End If

        PromptString = "Setting current annotation style as the default will erase all previous user default settings."
        PromptString = PromptString & " Are you sure you want to change the annotation user defaults?"

        'If Confirm to overwrite user defaults then
        If ShowMessage(PromptString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) = Windows.Forms.DialogResult.No Then

            ' Answering No leaves the stored default unchanged.
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        NewAnnotationObj = New Annotation(New AFTView_Annotation)

        TransferAnnotationData(NewAnnotationObj, True)

        Write_INI_AnnotDefault(NewAnnotationObj.BuildData())

        NewAnnotationObj = Nothing
        Cursor.Current = Cursors.Default
        ' Focus goes back to OK only when it can take focus.
        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With

    End Sub
	
    ''' <summary>
    ''' Parses the stored default string into a new annotation and loads it into the controls and
    ''' preview. Nothing is saved until OK is pressed.
    ''' </summary>
    Private Sub CMD_UseDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_UseDefault.Click
        Dim DefaultAnnotation As String
        Dim AnnotationObj As Annotation
        If EXE_Mode Then
            On Error Resume Next
        End If

        DefaultAnnotation = Read_INI_AnnotDefault()

        AnnotationObj = New Annotation(New AFTView_Annotation)
        ' The current application number tells ParseData which layout the default string uses.
        AnnotationObj.ParseData(DefaultAnnotation, GlobalDeclarations.appNumbers.appNumberCurrent, 0)

        LoadObjData(AnnotationObj)

        AnnotationObj = Nothing
    End Sub
	
	Private Sub AnnotationForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 runs the same code as the Help button.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
	End Sub
	

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        CommonControls.DisableTabs(TAB_Specs)
    End Sub
	
	''' <summary>
	''' Closes without an OK result. Edits lived only in the controls and the preview copy, so the
	''' stored annotation is left as it was.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' The dialog starts from the preview's font. On OK the font goes to GoAnnot, where
	''' TransferAnnotationData reads it at save time.
	''' </summary>
	Private Sub BTN_Fonts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Fonts.Click
		Dim MyFontDialog As New System.Windows.Forms.FontDialog
		MyFontDialog.Font = GoAnnot.TextFont
		If MyFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
			GoAnnot.TextFont = MyFontDialog.Font
		End If
		DiagramAn.Refresh()
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Annotations).OpenHelpFile()
	End Sub
	
    ''' <summary>
    ''' Commits the edit. It refuses when box, text and line are all hidden, marks the model as
    ''' changed, and then either runs GlobalAnnotEdit or creates or updates one annotation. For one
    ''' annotation it copies geometry from CurrentGoAnnotation, rebuilds its drawing, and puts its
    ''' drawing object into the owner's diagram before closing with OK.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim AnAnnotation As Annotation
        Dim TextLocked As Boolean
        Dim AnnotStart, AnnotEnd As PointF
        Dim PromptString As String

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Make sure a text box or text or line is to be shown in order to allow check
        If CHK_ShowTextBox.CheckState = 0 And CHK_ShowText.CheckState = 0 And CHK_ShowLine.CheckState = 0 Then
            ' CheckState 0 is Unchecked; with all three hidden nothing would be drawn, so the form
            ' stays open.
            PromptString = "Please select a text box, text or a line to show."
            ShowMessage(PromptString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        Else
            ' An existing modelNotSavedEraseOutputRequired state is kept; any other state becomes
            ' modelNotSavedDoNotEraseOutput.
            If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            End If

            If mvarFormUsageType = formusageEnum.formUsageGlobalEdit Then
                GlobalAnnotEdit()
            Else
                If ObjIndex = 0 Then
                    AnAnnotation = ComponentData.AnnotationMgr.CreateNew(GoAnnot)
                    'The object has been added by the createnew operation
                    ObjIndex = ComponentData.AnnotationMgr.NumAnnotations
                Else
                    AnAnnotation = ComponentData.AnnotationMgr.Annotation(ObjIndex)
                End If
                TransferAnnotationData(AnAnnotation)
                ' The lock state is saved here and written back at the end, so the steps in
                ' between leave it unchanged.
                TextLocked = AnAnnotation.Locked

                ' Size and position come from the object on the diagram, because the preview's box
                ' was fixed at 256 by 160.
                AnAnnotation.GoAnnotation.Top = CurrentGoAnnotation.Top
                AnAnnotation.GoAnnotation.Left = CurrentGoAnnotation.Left
                AnAnnotation.GoAnnotation.Width = CurrentGoAnnotation.Width
                AnAnnotation.GoAnnotation.Height = CurrentGoAnnotation.Height

                'save anchor annotation point
                AnnotStart = CurrentGoAnnotation.Line.GetPoint(0)
                AnnotEnd = CurrentGoAnnotation.Line.GetPoint(1)
                ' A start point of exactly (0, 0) is moved 100 units below the end point. For
                ' example, an end of (400, 250) gives a start of (400, 350).
                If AnnotStart.Equals(New PointF(0, 0)) Then
                    AnnotStart.X = AnnotEnd.X
                    AnnotStart.Y = AnnotEnd.Y + 100
                End If
                AnAnnotation.GoAnnotation.Line.SetPoint(0, AnnotStart)
                AnAnnotation.GoAnnotation.Line.SetPoint(1, AnnotEnd)

                AnAnnotation.GoAnnotation.Height = CurrentGoAnnotation.Height
                ' The preview was made fixed in LoadObjData; the stored object can be selected,
                ' resized and moved again.
                AnAnnotation.GoAnnotation.Selectable = True
                AnAnnotation.GoAnnotation.Resizable = True
                AnAnnotation.GoAnnotation.Movable = True

                AnAnnotation.GoAnnotation.Line.lockedalign = CurrentGoAnnotation.Line.lockedalign
                AnAnnotation.ImageKeepAspectRatio = CurrentGoAnnotation.AFTAnnotation.ImageKeepAspectRatio
                AnAnnotation.ImageStretch = CurrentGoAnnotation.AFTAnnotation.ImageStretch

                If rbOrderTop.Checked Then
                    AnAnnotation.Zorder = 0
                Else
                    AnAnnotation.Zorder = -1
                End If

                AnAnnotation.TextAlignment = CurrentGoAnnotation.AFTAnnotation.TextAlignment
                ' The start-point chooser has the last word over the lock alignment copied just
                ' above.
                AnAnnotation.GoAnnotation.Line.lockedalign = chkStartPoint.Value
                ' The index is looked up again from the drawing object, so the calls below use the
                ' manager's current position for this annotation.
                ObjIndex = ComponentData.AnnotationMgr.GetAnnotationIndex(AnAnnotation.GoAnnotation)
                CheckSmallAnnotations(ObjIndex)

                With ComponentData.AnnotationMgr.Annotation(ObjIndex)
                    ' Removing image annotation if any arrow image annotation doesn't have image
                    If .ImageIndex(ParentFormType) > 0 Then

                        If .OwnerForm = ParentFormType Then

                            ' An annotation with an image for this view, owned by this view and
                            ' not in the current scenario, is switched off and deleted from
                            ' display. For the workspace (1), the selection is then cleared.
                            If Not (.IsAnnotationInScenario(ParentFormType, ComponentData.ScenarioMgr.CurrentPathName)) Then

                                ComponentData.AnnotationMgr.SwitchAndDeleteAnnotation(ObjIndex, True, True)

                                Select Case .OwnerForm
                                    Case 1
                                        NoItemsSelected(False)
                                    Case 2
                                End Select
                            End If
                        End If
                    End If
                End With

                ' Rebuilds the drawing objects for the annotation in this view after its data
                ' changed.
                ComponentData.AnnotationMgr.CreateVSDrawObj(ParentFormType, ObjIndex)

                ' Unless the visual report diagram already holds the object, the object and its
                ' line are taken out of the preview document if present. They are then added, line
                ' first, to the workspace diagram (owner 1) or the visual report diagram (owner
                ' 2).
                Select Case ComponentData.AnnotationMgr.Annotation(ObjIndex).OwnerForm
                    Case 1
                        If FORMVisual.DiagramVR.Document.Contains(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation) Then
                        Else
                            If DiagramAn.Document.Contains(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation) Then
                                DiagramAn.Document.Remove(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation)
                            End If
                            If DiagramAn.Document.Contains(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation.Line) Then
                                DiagramAn.Document.Remove(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation.Line)
                            End If
                            FORMWorkspace.DiagramWS.Document.Add(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation.Line)
                            FORMWorkspace.DiagramWS.Document.Add(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation)
                        End If

                    Case 2
                        If FORMVisual.DiagramVR.Document.Contains(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation) Then
                        Else
                            If DiagramAn.Document.Contains(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation) Then
                                DiagramAn.Document.Remove(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation)
                            End If
                            If DiagramAn.Document.Contains(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation.Line) Then
                                DiagramAn.Document.Remove(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation.Line)
                            End If
                            FORMVisual.DiagramVR.Document.Add(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation.Line)
                            FORMVisual.DiagramVR.Document.Add(ComponentData.AnnotationMgr.Annotation(ObjIndex).GoAnnotation)
                        End If

                End Select

                ' Aligning after the points and lock are set moves the line's locked end onto the
                ' box at the chosen alignment.
                AnAnnotation.GoAnnotation.Line.Align()
                AnAnnotation.Locked = TextLocked

            End If
            ' Runs after both the single and the group edit, before the form closes with OK.
            LayerAddOrRemoveItems(False, -1)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub
	
    ''' <summary>
    ''' A negative index disables the radius label too. Value 2 (Rounded Rectangle) enables the
    ''' radius, and other shapes disable it. The preview shape follows SelectedIndex.
    ''' </summary>
    Private Sub CMB_Shape_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Shape.SelectedIndexChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Make sure not no border
        If CMB_Shape.SelectedIndex < 0 Then
            LBL_Radius.Enabled = False
            tbRad.Enabled = False
            lblRad.Enabled = False
        Else
            ' Radius enabled only when shape is Rounded Rectangle
            If CMB_Shape.RENVEVIAListSelectedValue = 2 Then
                tbRad.Enabled = True
                lblRad.Enabled = True
            Else
                tbRad.Enabled = False
                lblRad.Enabled = False
            End If
        End If

        GoAnnot.BorderShape = CMB_Shape.SelectedIndex
        DiagramAn.Refresh()
    End Sub
	
	''' <summary>
	''' Loads the form for a drawing object picked on a diagram; the caller shows the form
	''' afterwards. The view is chosen by comparing the diagram's Name with the workspace diagram's:
	''' a match means workspace (owner 1), anything else means visual report (owner 2). ObjIndex 0,
	''' meaning not yet in the manager, wraps the object in a new Annotation.
	''' </summary>
	Friend Sub ShowAnnotation(ByVal Diagram As AFTDiagram, ByVal Annot As AFTView_Annotation)
		Dim AnnotationObj As Annotation
		
		LoadStaticInfo()
		CurrentGoAnnotation = Annot
		' Looked up before the error handler is set, so outside EXE_Mode a failure here is raised
		' to the caller.
		ObjIndex = ComponentData.AnnotationMgr.GetAnnotationIndex(Annot)

		If EXE_Mode Then
			On Error Resume Next
		End If

		If Diagram.Name = (FORMWorkspace.DiagramWS.Name) Then
			mvarFormUsageType = formusageEnum.formUsageWorkspace
			Me.Text = "Workspace Annotation"
			OPT_AnchorTo_Workspace.Text = "Workspace"
			OwnerForm = 1
		Else
			mvarFormUsageType = formusageEnum.formUsageVisualReport
			Me.Text = "Visual Report Annotation"
			OPT_AnchorTo_Workspace.Text = "Visual Report"
			OwnerForm = 2
		End If

		If ObjIndex = 0 Then
			AnnotationObj = New Annotation(Annot)
		Else
			AnnotationObj = ComponentData.AnnotationMgr.Annotation(ObjIndex)
		End If

		LoadObjData(AnnotationObj)

		'Text showing is always set
		If ObjIndex = 0 Then
			' A new annotation starts with text shown, whatever the loaded object held.
			CHK_ShowText.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		AnnotationObj = Nothing

	End Sub

	
	''' <summary>
	''' Puts black in the border slot, which TransferAnnotationData saves as BorderColor.
	''' </summary>
	Private Sub BTN_AutoColor_Border_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim NewColor As System.Drawing.Color
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		NewColor = System.Drawing.Color.Black
		
		ColorsDefined(1) = NewColor
		GoAnnot.TextColor = NewColor
		DiagramAn.Refresh()
	End Sub
	
	Private Sub BTN_AutoColor_Fill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim NewColor As System.Drawing.Color
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' The fill slot takes the workspace colour and the preview background follows it.
		NewColor = GetWorkspaceColor()

		ColorsDefined(2) = NewColor
		GoAnnot.BackgroundColor = NewColor
		DiagramAn.Refresh()
	End Sub
	
	Private Sub BTN_AutoColor_Line_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Black line colour for both the saved slot and the preview.
		ColorsDefined(3) = System.Drawing.Color.Black
		GoAnnot.LineColor = ColorsDefined(3)
	End Sub
	
	''' <summary>
	''' Opens a colour picker seeded from the text slot, with transparency off. The slot and preview
	''' change only on OK, so a cancel keeps the previous colour.
	''' </summary>
	Private Sub BTN_SelectColor_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectColor_Text.Click
		Dim ColorForm As Northwoods.Go.Draw.GoColorForm
		
		ColorForm = New Northwoods.Go.Draw.GoColorForm
		ColorForm.Color = ColorsDefined(0)
		ColorForm.AllowTransparency = False
		ColorForm.Text = "Text Color"
        ' A 1000 by 35 panel at (150, 0), brought to the front, covers that strip along the
        ' picker's top.
        Dim pnl As Windows.Forms.Panel = New Windows.Forms.Panel
        pnl.Width = 1000
        pnl.Height = 35
        pnl.Left = 150
        pnl.Top = 0
        ColorForm.Controls.Add(pnl)
        pnl.BringToFront()

        ColorForm.StartPosition = FormStartPosition.CenterScreen

		If ColorForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			ColorsDefined(0) = ColorForm.Color
			GoAnnot.TextColor = ColorForm.Color
			DiagramAn.Refresh()
		End If
		
	End Sub
	
	'Select colors for the four different types of color controls
	Private Sub BTN_SelectColor_Border_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectColor_Border.Click
		Dim ColorForm As Northwoods.Go.Draw.GoColorForm
		
		ColorForm = New Northwoods.Go.Draw.GoColorForm
		ColorForm.Color = ColorsDefined(1)
        Dim pnl As Windows.Forms.Panel = New Windows.Forms.Panel
        pnl.Width = 1000
        pnl.Height = 35
        pnl.Left = 150
        pnl.Top = 0
        ColorForm.Controls.Add(pnl)
        pnl.BringToFront()
        ColorForm.Text = "Border Color"
        ColorForm.StartPosition = FormStartPosition.CenterScreen
		If ColorForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			ColorsDefined(1) = ColorForm.Color
			GoAnnot.borderColor = ColorForm.Color
			DiagramAn.Refresh()
		End If
		
	End Sub

    ''' <summary>
    ''' The fill picker gets an "Opacity" label and a 16 by 16 panel instead of the wide cover
    ''' panel. Transparency is not turned off here, unlike the text picker.
    ''' </summary>
    Private Sub BTN_SelectColor_Fill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectColor_Fill.Click
        Dim ColorForm As Northwoods.Go.Draw.GoColorForm
        Dim Lbl As New System.Windows.Forms.Label
        Dim PanelA As Windows.Forms.Panel

        ColorForm = New Northwoods.Go.Draw.GoColorForm
        ColorForm.Color = ColorsDefined(2)


        ColorForm.Text = "Background Color"
        ColorForm.StartPosition = FormStartPosition.CenterScreen
        Lbl.AutoSize = True
        Lbl.Text = "Opacity"
        Lbl.Left = 180
        Lbl.Top = 4
        ColorForm.Controls.Add(Lbl)
        Lbl.BringToFront()

        PanelA = New Windows.Forms.Panel
        PanelA.Width = 16
        PanelA.Height = 16
        PanelA.Left = 166
        PanelA.Top = 16
        ColorForm.Controls.Add(PanelA)
        PanelA.BringToFront()

        If ColorForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ColorsDefined(2) = ColorForm.Color
            GoAnnot.BackgroundColor = ColorForm.Color
            DiagramAn.Refresh()
        End If


    End Sub

	''' <summary>
	''' Same pattern for the line slot and the preview line colour.
	''' </summary>
	Private Sub BTN_SelectColor_Line_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectColor_Line.Click
		Dim ColorForm As Northwoods.Go.Draw.GoColorForm
		
		ColorForm = New Northwoods.Go.Draw.GoColorForm
		ColorForm.Color = ColorsDefined(3)
		ColorForm.Text = "Line Color"
        Dim pnl As Windows.Forms.Panel = New Windows.Forms.Panel
        pnl.Width = 1000
        pnl.Height = 35
        pnl.Left = 150
        pnl.Top = 0
        ColorForm.Controls.Add(pnl)
        pnl.BringToFront()
        ColorForm.StartPosition = FormStartPosition.CenterScreen
		If ColorForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			ColorsDefined(3) = ColorForm.Color
			GoAnnot.LineColor = ColorForm.Color
			DiagramAn.Refresh()
		End If
		
	End Sub
	
    ''' <summary>
    ''' CheckedChanged also fires when the option is unchecked, so this runs on both changes. Each
    ''' run clears and disables the list, and any error is ignored.
    ''' </summary>
    Private Sub OPT_ShowOnlyIn_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowOnlyIn_All.CheckedChanged
        Try
            LST_ShowInScenario.Enabled = False
            CommonControls.ListSelect(0, LST_ShowInScenario, True)
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clears the list, checks only the current scenario, then locks the list.
    ''' TransferAnnotationData still saves the current scenario by name rather than from these
    ''' checks.
    ''' </summary>
    Private Sub OPT_ShowOnlyIn_Current_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowOnlyIn_Current.CheckedChanged
        Try
            CommonControls.ListSelect(0, LST_ShowInScenario, True)
            CommonControls.SelectItemInList(LST_ShowInScenario, ComponentData.ScenarioMgr.CurrentPathName, 0, True)
            LST_ShowInScenario.Enabled = False
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub OPT_ShowOnlyIn_These_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowOnlyIn_These.CheckedChanged
        LST_ShowInScenario.Enabled = True
    End Sub

    ''' <summary>
    ''' Uses the item value; it equals SelectedIndex here because of the load order.
    ''' </summary>
    Private Sub CMB_BorderStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_BorderStyle.SelectedIndexChanged

        Try
            GoAnnot.borderStyle = CMB_BorderStyle.RENVEVIAListSelectedValue

            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub
	
    Private Sub vw_ClipboardCopied(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagramAn.ClipboardCopied
    End Sub
	
    Private Sub vw_DocumentChanged(ByVal sender As Object, ByVal e As Northwoods.Go.GoChangedEventArgs) Handles DiagramAn.DocumentChanged

    End Sub

    Private Sub vw_ObjectSingleClicked(ByVal sender As Object, ByVal e As Northwoods.Go.GoObjectEventArgs) Handles DiagramAn.ObjectSingleClicked
    End Sub

    ''' <summary>
    ''' Only the preview and label change while scrolling; TransferAnnotationData reads
    ''' tbWidth.Value at save time.
    ''' </summary>
    Private Sub tbWidth_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbWidth.Scroll
        Try

            GoAnnot.BorderWidth = tbWidth.Value
            lblWidth.Text = CStr(tbWidth.Value)
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Only the preview and label change while scrolling; TransferAnnotationData reads tbRad.Value
    ''' at save time.
    ''' </summary>
    Private Sub tbRad_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbRad.Scroll
        Try

            GoAnnot.BorderCornerRadius = tbRad.Value
            lblRad.Text = CStr(tbRad.Value)
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The text settings panel is usable only while text is shown.
    ''' </summary>
    Private Sub CHK_ShowText_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ShowText.CheckedChanged
        Try

            pnlText.Enabled = CHK_ShowText.Checked
            GoAnnot.ShowText = CHK_ShowText.Checked
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The border settings panel is usable only while the box is shown.
    ''' </summary>
    Private Sub CHK_ShowTextBox_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ShowTextBox.CheckedChanged
        Try

            pnlBorder.Enabled = CHK_ShowTextBox.Checked
            GoAnnot.BorderShow = CHK_ShowTextBox.Checked
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    Private Sub txtLabel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLabel.KeyDown


    End Sub

    ''' <summary>
    ''' KeyPress fires before the typed character reaches Text, so this preview is one key behind.
    ''' TextChanged below brings it up to date.
    ''' </summary>
    Private Sub txtLabel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLabel.KeyPress
        GoAnnot.Text = txtLabel.Text
        GoAnnot.InvalidateViews()
    End Sub

    Private Sub txtLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabel.TextChanged
        GoAnnot.Text = txtLabel.Text
        GoAnnot.InvalidateViews()
    End Sub

    ''' <summary>
    ''' Makes sure GoAnnot.Text holds the final text once the box loses focus, since
    ''' TransferAnnotationData saves from GoAnnot.Text.
    ''' </summary>
    Private Sub txtLabel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabel.Leave
        GoAnnot.Text = txtLabel.Text
    End Sub

    ''' <summary>
    ''' The line settings frame is usable only while the line is shown.
    ''' </summary>
    Private Sub CHK_ShowLine_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ShowLine.CheckedChanged
        Try

            GoAnnot.Line.Visible = CHK_ShowLine.Checked
            FRM_Line.Enabled = CHK_ShowLine.Checked
            DiagramAn.Refresh()


        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndex equals the style value because of the load order in LoadStaticInfo.
    ''' </summary>
    Private Sub CMB_LineStyle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_LineStyle.SelectedIndexChanged
        Try
            GoAnnot.LineStyle = CMB_LineStyle.SelectedIndex
            DiagramAn.Refresh()
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Only the preview and label change while scrolling; TransferAnnotationData reads
    ''' tbLineThick.Value at save time.
    ''' </summary>
    Private Sub tbLineThick_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbLineThick.Scroll
        Try

            GoAnnot.LineThickness = tbLineThick.Value
            lblLineWidth.Text = CStr(tbLineThick.Value)
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Updates only the preview; TransferAnnotationData reads the checkbox itself at save time.
    ''' </summary>
    Private Sub CHK_StartArrow_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_StartArrow.CheckedChanged
        Try

            GoAnnot.ShowStartArrow = CHK_StartArrow.Checked
            DiagramAn.Refresh()


        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    Private Sub CHK_EndArrow_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_EndArrow.CheckedChanged
        Try

            GoAnnot.ShowEndArrow = CHK_EndArrow.Checked
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only the preview and label change while scrolling; TransferAnnotationData reads
    ''' tbArrowsize.Value at save time.
    ''' </summary>
    Private Sub tbArrowsize_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbArrowsize.Scroll
        Try

            GoAnnot.ArrowSize = tbArrowsize.Value
            lblArrowSize.Text = CStr(tbArrowsize.Value)
            DiagramAn.Refresh()

        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub
    Private Sub TrackBar3_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        DiagramAn.Refresh()
    End Sub

    ''' <summary>
    ''' Enter closes the form through OK only when the EnterToCloseForm preference is set.
    ''' </summary>
    Private Sub AnnotationForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)

        vw_ObjectSingleClicked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Starts from the current path. Setting the text box runs txt_ImagePath_TextChanged, which
    ''' updates the preview image.
    ''' </summary>
    Private Sub cmd_ImgPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ImgPath.Click
        Dim fileDlg As New OpenFileDialog

        fileDlg.FileName = txt_ImagePath.Text
        fileDlg.Multiselect = False
        fileDlg.Filter = "jpg files (*.jpg)|*.jpg|bmp files (*.bmp)|*.bmp|All files (*.*)|*.*"
        If fileDlg.ShowDialog = DialogResult.OK Then
            txt_ImagePath.Text = fileDlg.FileName
        End If
    End Sub

    ''' <summary>
    ''' Typed and browsed paths both reach the preview; TransferAnnotationData saves the text box.
    ''' </summary>
    Private Sub txt_ImagePath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ImagePath.TextChanged
        GoAnnot.ImagePath = txt_ImagePath.Text
        DiagramAn.Refresh()
    End Sub

    Private Sub chkStretch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStretch.CheckedChanged
        GoAnnot.AFTAnnotation.ImageStretch = chkStretch.Checked
        DiagramAn.Refresh()
    End Sub

    Private Sub chkAspect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAspect.CheckedChanged
        GoAnnot.AFTAnnotation.ImageKeepAspectRatio = chkAspect.Checked
        DiagramAn.Refresh()
    End Sub

    Private Sub chkAlign_ValueChanged(ByVal o As AFTContentAlign) Handles chkAlign.ValueChanged
        GoAnnot.AFTAnnotation.TextAlignment = chkAlign.Value
        DiagramAn.Refresh()
    End Sub

    ''' <summary>
    ''' Setting the lock alone does not move the line; Align moves its end to the chosen point on
    ''' the box.
    ''' </summary>
    Private Sub chkStartPoint_ValueChanged(ByVal o As AFTContentAlign) Handles chkStartPoint.ValueChanged
        GoAnnot.Line.lockedalign = chkStartPoint.Value
        GoAnnot.Line.Align()
        DiagramAn.Refresh()
    End Sub

    ''' <summary>
    ''' DoEvents handles pending messages first. Point 1 is then put back at the box's bottom centre
    ''' (160, 192) and the line is aligned again to the lock LoadObjData set.
    ''' </summary>
    Private Sub AnnotationForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Windows.Forms.Application.DoEvents()

        GoAnnot.Line.SetPoint(1, New PointF(160, 192))
        GoAnnot.Line.Align()
        DiagramAn.Refresh()
    End Sub

End Class
