''' <summary>
''' Lets the user choose a database library file from a list, or browse for one, and hands the
''' choice back through SelectedDBFilename and DialogResult. The list is filled in one of two ways.
''' A caller can pass an existing list to LoadBDListFromExisting before showing the form, or the
''' Load handler calls LoadDBList for the category in DBLoadType. Both paths fill the parallel
''' arrays from index 1 and add each description to LST_Databases with its array index as the item
''' value. The selected value can then index straight back into DBFilename. DatabasesLoaded records
''' that the list is filled, so Load does not fill it again.
''' </summary>
Friend Class DBSelect_Form

	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		InitListControls(Me)
		'Add any initialization after the InitializeComponent() call
	End Sub

	''' <summary>
	''' Chooses which loader LoadDBList runs: engineering, energy cost, or any other value, which is
	''' treated as cost.
	''' </summary>
	Friend DBLoadType As DatabaseObject.dbcategoryEnum = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
	''' <summary>
	''' Lowest source level kept by the LoadBDListFromExisting filter; LoadDBList also passes it to
	''' the engineering and energy cost loaders.
	''' </summary>
	Friend ShowStaticDBLevel As DatabaseObject.dbsourcetypeEnum = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
	Friend SelectedDBFilename As String
	Friend DatabasesLoaded As Boolean = False
	''' <summary>
	''' NumDBs counts the used slots, 1 through NumDBs, in these parallel arrays; slot 0 is not
	''' used.
	''' </summary>
	Dim NumDBs As Integer
	Dim DBFilename() As String
	Dim DBType() As DatabaseObject.dbcategoryEnum
	Dim DBDescription() As String
	Dim DBEngLinkFilename() As String
	Dim DBEngLinkDesc() As String
	Dim DBLibFile() As DatabaseObject.dbsourcetypeEnum
	Dim DBIsPipeMaterial() As Boolean

	Private Sub DatabaseSelectionForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
			' F1 runs the same path as the Help button.
			BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
	End Sub

	''' <summary>
	''' Keeps only entries whose source level is at or above ShowStaticDBLevel, packing them into
	''' consecutive slots from 1. For example, if input entries 1 to 3 are below, equal to and above
	''' the level, entries 2 and 3 become slots 1 and 2. The arrays are sized to the full input
	''' count, so slots past NumDBs stay empty.
	''' </summary>
	Friend Sub LoadBDListFromExisting(ByRef LocalNumBDs As Integer, ByRef LocalDBFilename() As String, ByRef LocalDBDescription() As String, ByRef LocalDBLibFile() As DatabaseObject.dbsourcetypeEnum, ByRef LocalDBIsPipeMaterial() As Boolean)
		' In EXE_Mode any run-time error here is skipped and execution continues at the next
		' statement.
		If EXE_Mode Then On Error Resume Next
		ReDim DBFilename(LocalNumBDs)
		ReDim DBDescription(LocalNumBDs)
		ReDim DBLibFile(LocalNumBDs)
		ReDim DBIsPipeMaterial(LocalNumBDs)
		LST_Databases.BindStart()
		NumDBs = 0
		For DBnumber As Integer = 1 To LocalNumBDs
			If LocalDBLibFile(DBnumber) >= ShowStaticDBLevel Then
				NumDBs = NumDBs + 1
				DBFilename(NumDBs) = LocalDBFilename(DBnumber)
				DBDescription(NumDBs) = LocalDBDescription(DBnumber)
				DBLibFile(NumDBs) = LocalDBLibFile(DBnumber)
				DBIsPipeMaterial(NumDBs) = LocalDBIsPipeMaterial(DBnumber)
				With LST_Databases
					.RENVEVIAListAdd(DBDescription(NumDBs), NumDBs)
				End With
			End If
		Next DBnumber
		LST_Databases.BindEnd()
		DatabasesLoaded = True
	End Sub
	Private Sub BTN_Browse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Browse.Click
		'Display a typical windows file open dialog box
		Dim Response As String
		' A response of "None" leaves the form open with nothing chosen; any other string is taken
		' as the file path.
		Response = PromptForFileName(DBLoadType)
		Select Case Response
			Case "None"
				Exit Sub
			Case Else
				Me.DialogResult = System.Windows.Forms.DialogResult.OK
				SelectedDBFilename = Response
				Me.Close()
		End Select
	End Sub

	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		HelpLinks(HelpEnum.Database_Manager).OpenHelpFile()
	End Sub

	Private Sub BTN_Select_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Select.Click
		Me.Close()
		System.Windows.Forms.Application.DoEvents()
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		With LST_Databases
			' The item value is the array slot given when the list was filled, so it picks the
			' matching filename.
			SelectedDBFilename = DBFilename(LST_Databases.RENVEVIAListSelectedValue)
		End With
	End Sub

	Private Sub DatabaseSelectionForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetFonts(Me)
		AddOrRemoveControlBox(Me, False)
		Dim CostInfo As String
		CostInfo = "The Cost library must be associated with an Engineering library "
		CostInfo = CostInfo & "of components and materials. Please choose a engineering "
		CostInfo = CostInfo & "library to which this new cost library should be associated."
		' Without a prior LoadBDListFromExisting call, the list is loaded here for the DBLoadType and
		' ShowStaticDBLevel the caller set (engineering and internal unless set).
		If DatabasesLoaded = False Then
			LoadDBList()
			DatabasesLoaded = True
		End If
		LBL_Information.Text = CostInfo
		' This resets the level after loading, so a later LoadDBList call on this instance uses
		' the internal level whatever the caller set.
		ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
		' "None" is what the caller reads if the form is cancelled without a choice.
		SelectedDBFilename = "None"
		BTN_Select.Enabled = False
		' With no selection, BTN_Select stays disabled until the SelectedIndexChanged handler sees
		' an item chosen.
		LST_Databases.SelectedItems.Clear()
	End Sub

	Private Sub LBL_Information_Change()
		If Not String.IsNullOrEmpty(LBL_Information.Text) Then
			Me.Height = 427
		Else
			Me.Height = 345
		End If
	End Sub

	Private Sub LST_Databases_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Databases.SelectedIndexChanged
		If EXE_Mode Then On Error Resume Next
		With LST_Databases
			If LST_Databases.SelectedIndex >= 0 Then
				LBL_Filename.Text = "Filename: " & TrimFileName(DBFilename(LST_Databases.RENVEVIAListSelectedValue), 80)
			End If
		End With
		BTN_Select.Enabled = LST_Databases.SelectedIndex >= 0
	End Sub
	Private Sub LST_Databases_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Databases.DoubleClick
		If LST_Databases.SelectedIndex >= 0 Then
			BTN_Select_Click(BTN_Select, New System.EventArgs())
		End If
	End Sub

	''' <summary>
	''' NumDBs is reset to zero before loading. For engineering, FindMaterialDBs then adds material
	''' libraries to the same arrays and count. The cost branch also fills DBType and the
	''' engineering link arrays. Slots 1 through NumDBs are then listed.
	''' </summary>
	Friend Sub LoadDBList()
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		If EXE_Mode Then On Error Resume Next
		'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		NumDBs = 0
		If DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering Then
			LoadAvailableEngDBs(ShowStaticDBLevel, NumDBs, DBFilename, DBDescription, DBLibFile, DBIsPipeMaterial)
			FindMaterialDBs(NumDBs, DBFilename, DBDescription, DBLibFile, DBIsPipeMaterial)
			LBL_Heading.Text = "Available Engineering Libraries"
		ElseIf DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost Then
			LoadAvailableEnergyCostDBs(ShowStaticDBLevel, NumDBs, DBFilename, DBDescription, DBLibFile)
			LBL_Heading.Text = "Available Energy Cost Libraries"
		Else
			LoadAvailableCostDBs(NumDBs, DBFilename, DBType, DBDescription, DBEngLinkFilename, DBEngLinkDesc, DBLibFile)
			LBL_Heading.Text = "Available Cost Libraries"
		End If
		'NOTE: the index is the database index number
		With LST_Databases
			.BindStart()
			For index As Integer = 1 To NumDBs
				.RENVEVIAListAdd(DBDescription(index), index)
			Next index
			.BindEnd()
		End With
		'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	''' <summary>
	''' Load puts the cost-library note into this label, which makes the form take the taller
	''' height.
	''' </summary>
	Private Sub LBL_Information_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_Information.TextChanged
		If Not String.IsNullOrEmpty(LBL_Information.Text) Then
			Me.Height = 445
		Else
			Me.Height = 368
		End If
	End Sub
End Class
