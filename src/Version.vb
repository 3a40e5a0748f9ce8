#Region "Version_Mod"
Module Version

#Region "SetDemoColors"
	Friend Sub SetDemoColors()

	End Sub

#End Region  'SetDemoColors

#Region "IsJctTypeValidForApp"

	''' <summary>
	''' Accepts junction types 1 through 17, 20, 21 and 26; for example 18, 19 and 22 to 25 return
	''' False. JctType is passed ByRef but is never written.
	''' </summary>
	Friend Function IsJctTypeValidForApp(
	 ByRef JctType As Integer) _
	 As Boolean

		Select Case JctType

			Case 1 To 17

				Return True   'valid type

			Case 20 To 21

				Return True   'valid type

			Case 26

				Return True

			Case Else

				Return False

		End Select

	End Function

#End Region  'IsJctTypeValidForApp

#Region "SetupPSIM"

	Friend Sub SetupPSIM()

	End Sub

#End Region  'SetupPSIM

#Region "SetupDemo"

	''' <summary>
	''' Hides the order and demo-option menu items through HideDemoMenus.
	''' </summary>
	Friend Sub SetupDemo()

		HideDemoMenus()

	End Sub

#End Region  'SetupDemo

#Region "GetAppVersionString"

	''' <summary>
	''' Types 0 through 9 each choose a format; any other value returns an empty string. VersionType
	''' is passed ByRef but is only read.
	''' </summary>
	Friend Function GetAppVersionString(
	 ByRef VersionType As Integer) _
	 As String
		'send types below to show various components of version

		'  VersionType = 0    Full window title versions (w/ special type) 
		'  VersionType = 1    App w/ any special types (FILLE sets to empty str)
		'  VersionType = 2    Release definition only 
		'  VersionType = 3    App and release 
		'  VersionType = 4    Release and special type  

		Dim VerString As String
		' Fixed release text in parentheses; type 9 strips the parentheses and types 2, 3 and 4
		' use it as is.
		Dim RelString As String
		' Always empty here, so every branch that tests SpecialType skips adding it.
		Dim SpecialType As String  'FILLE only
		Dim AppString As String
		Dim PipeMaxType As String
		Dim IndexOfSpace As Integer

		' Holds only the major part of the assembly version; type 8 builds the full
		' major.minor.build form instead.
		AppString = "Version " & My.Application.Info.Version.Major.ToString
		RelString = "(2026.01.22)"

		SpecialType = ""
		PipeMaxType = ""

		' Only a pipe limit of exactly 25 adds the "(25 pipes)" tag, and only types 0 and 1 append
		' it.
		If GlobalDeclarations.MaxAllowedPipes = 25 Then
			PipeMaxType = "(25 pipes)"
		End If

		If VersionType = 0 Then
			If GlobalDeclarations.ViewerVersion Then   'viewer
				' Removes the last 7 characters, which is the length of the " Viewer" suffix
				' SetVersionInfo can add to AFTAppName, then puts the version after the bare name.
				VerString = GlobalDeclarations.AFTAppName.Substring(0, GlobalDeclarations.AFTAppName.Length - 7).Trim & " " & AppString

			ElseIf GlobalDeclarations.DemoType = CodeBase.GlobalDeclarations.DemoVersionTypes.Not_Demo Then
				VerString = GlobalDeclarations.AFTAppName & " " & AppString
			Else
				' Removes the last 5 characters of AFTAppName for any demo type before the version
				' is appended.
				VerString = GlobalDeclarations.AFTAppName.Substring(0, GlobalDeclarations.AFTAppName.Length - 5) & " " & AppString

			End If

			If Not String.IsNullOrEmpty(PipeMaxType) Then
				VerString = VerString & " " & PipeMaxType
			End If
			If Not String.IsNullOrEmpty(SpecialType) Then
				VerString = VerString & " " & SpecialType
			End If
			' RelString is never empty here, so the release text always ends the title, for
			' example "Arrow Version 11 (25 pipes) (...)".
			If Not String.IsNullOrEmpty(RelString) Then
				VerString = VerString & " " & RelString
			End If

		ElseIf VersionType = 1 Then   'App w/ any special types
			VerString = AppString
			If Not String.IsNullOrEmpty(PipeMaxType) Then
				VerString = VerString & " " & PipeMaxType
			End If
			' Trims the result, though neither part has outer spaces as built here.
			VerString = VerString.Trim

		ElseIf VersionType = 2 Then   'Release definition only
			VerString = RelString

		ElseIf VersionType = 3 Then   'App and release
			VerString = AppString
			If Not String.IsNullOrEmpty(RelString) Then
				VerString = VerString & " " & RelString
			End If

		ElseIf VersionType = 4 Then   'Release and special type
			'if special type exists and release exists
			'if special type exists and release is not defined
			'if special type is not defined and release exists

			If SpecialType.Length > 0 Then
				' Not reached while SpecialType is empty; the Trim below removes the trailing
				' space in any case.
				VerString = RelString & " " & SpecialType
			Else
				VerString = RelString
			End If
			VerString = VerString.Trim

		ElseIf VersionType = 5 Then   'FILLE - Titan 11, no space, (default upgrade bkgrnd file type)
			' Returns the plain application name set in SetVersionInfo, for example "Arrow".
			VerString = GlobalDeclarations.AppName
		ElseIf VersionType = 6 Then   'Ti48  or  MAGI49
			VerString = GlobalDeclarations.AppNameVer

		ElseIf VersionType = 7 Then   '-Jan 05, 09898
			' With AppString "Version 11" the first space is at index 7, so RightX is given 8.
			IndexOfSpace = AppString.IndexOf(" ")
			VerString = RightX(AppString, IndexOfSpace + 1).Trim

		ElseIf VersionType = 8 Then   'major.minor.build
			VerString = My.Application.Info.Version.Major & "." &
			 My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build

		ElseIf VersionType = 9 Then   'w/o brackets around the date
			If SpecialType.Length > 0 Then
				VerString = RelString.Replace("(", "").Replace(")", "") _
				 & " " & SpecialType
			Else
				VerString = RelString.Replace("(", "").Replace(")", "")
			End If
			VerString = VerString.Trim

		Else
			VerString = ""
		End If

		' Assigning to the function name sets the return value; every branch sets VerString, so it
		' is never left unassigned.
		GetAppVersionString = VerString

	End Function

#End Region  'GetAppVersionString

#Region "GetDemoInfo"

	''' <summary>
	''' With no Return statement this function, like DemoOption2Valid, yields the Boolean default
	''' False.
	''' </summary>
	Friend Function DemoOption1Valid() _
	 As Boolean

	End Function

	Friend Function DemoOption2Valid() _
	 As Boolean

	End Function

#End Region  'GetDemoInfo

#Region "GetCopyrightInfo"

	Friend Function GetCopyrightInfo(
	 Optional ByVal ShowFullInfo As Boolean = False) _
	 As String

		'gets copyright info into string, options in app
		Dim strBuilder As String

		' Lines are joined with vbCrLf so the text can be shown on several lines.
		strBuilder = "Copyright © 1994-2025"

		strBuilder = strBuilder & vbCrLf & "Mimerix, Inc."
		If GlobalDeclarations.IsAutomatedSizingUsedAny Then
			strBuilder = strBuilder & vbCrLf & "Powered by IntelliFlow® technology."
		End If

		' The full form adds third-party notices in place of the pointer line that the short form
		' appends after "All Rights Reserved."
		If ShowFullInfo Then
			'displayed in help|about form
			strBuilder = strBuilder & vbCrLf & " -- Portions Copyright © Microsoft Corporation."
			strBuilder = strBuilder & vbCrLf & " -- Portions Copyright © Madison Technical Software."
			strBuilder = strBuilder & vbCrLf & " -- Chempak is a trademark of Madison Technical Software."
			strBuilder = strBuilder & vbCrLf & " -- NIST REFPROP Copyright © U.S. Secretary of Commerce."
			' The extra notice appears only when automated sizing is in use, the same test that
			' adds the line just after the company name.
			If GlobalDeclarations.IsAutomatedSizingUsedAny Then
				strBuilder = strBuilder & vbCrLf & " -- Portions Copyright © Vanderplaats Research && Development, Inc."
			End If
		End If

		strBuilder = strBuilder & vbCrLf & "All Rights Reserved."
		If Not ShowFullInfo Then
			strBuilder = strBuilder & vbCrLf & "See Help/About for additional details."
		End If

		GetCopyrightInfo = strBuilder

	End Function

#End Region  'GetCopyrightInfo

#Region "GetWarningText"

	Friend Function GetWarningText() _
	 As String
		'gets copyright warning info into string

		Dim strBuilder As String

		strBuilder = "Warning:  This product is licensed to you pursuant to the terms of the Mimerix"
		strBuilder = strBuilder & " license agreement included with the original software,"
		strBuilder = strBuilder & " and is protected by copyright law and"
		strBuilder = strBuilder & " international treaties. Unauthorized reproduction or distribution"
		strBuilder = strBuilder & " may result in severe civil and criminal penalties, and will be"
		strBuilder = strBuilder & " prosecuted to the maximum extent possible under the law."
		GetWarningText = strBuilder

	End Function

#End Region  ' GetWarningText

#Region "SetVersionInfo"

	''' <summary>
	''' Resets the viewer, academic and complexity flags and then derives the application names from
	''' them.
	''' </summary>
	Friend Sub SetVersionInfo()
		'called when app starts and also when new or existing model is opened  in AppFile Open methods & FLLET models

		Dim ADemoPrefix As String

		GlobalDeclarations.ViewerVersion = False
		ADemoPrefix = ""
		GlobalDeclarations.AcademicVersion = False
		GlobalDeclarations.ComplexityLevel = 0

		' Both flags were set False just above, so ADemoPrefix stays empty and AFTAppName equals
		' AppName. If both were True, " Student" would win because it is tested second.
		If GlobalDeclarations.ViewerVersion Then
			ADemoPrefix = " Viewer"
		End If
		If GlobalDeclarations.AcademicVersion Then
			ADemoPrefix = " Student"
		End If

		GlobalDeclarations.AppName = "Arrow"
		GlobalDeclarations.AppNameVer = "Arrow 11"
		GlobalDeclarations.AppVersion = "06110144"
		GlobalDeclarations.AFTAppName = GlobalDeclarations.AppName & ADemoPrefix
		GlobalDeclarations.AFTAppNameVer = GlobalDeclarations.AppNameVer & ADemoPrefix

		GlobalDeclarations.DemoType = CodeBase.GlobalDeclarations.DemoVersionTypes.Not_Demo
		GlobalDeclarations.ChempakVersionRequired = "1.4"
		' Stores the current date as an eight-digit year-month-day string, so it changes on every
		' call.
		GlobalDeclarations.AppRD = Format(Today, "yyyyMMdd")

	End Sub

#End Region  'SetVersionInfo

#Region "ConfirmDemoForm"

	''' <summary>
	''' Always returns 0 without showing a form.
	''' </summary>
	Friend Function ConfirmDemoForm() As Integer

		Return 0

	End Function

#End Region  'ConfirmDemo

#Region "ShowSupportForm"

	Public Sub ShowSupportForm()

		Dim Form1 As Support_Form

		Form1 = New Support_Form
		Form1.ShowDialog()

	End Sub

#End Region  'ShowSupportForm

#Region "SetDemoModulesByScenario"

	''' <summary>
	''' Applies only to projects named with a "US - " or "METRIC - " prefix. Replace removes every
	''' occurrence of the prefix text, not only the leading one; for example "US - X.ARO" leaves
	''' "X.ARO".
	''' </summary>
	Friend Sub SetDemoModulesByScenario()

		Dim FileType As String
		Dim UpCaseFileType As String
		Dim UpperscenFullPath As String

		FileType = ""

		If ToUpperAFT(GlobalDeclarations.ProjectName).StartsWith("US - ") Then
			FileType = ToUpperAFT(GlobalDeclarations.ProjectName).Replace("US - ", "")
		ElseIf ToUpperAFT(GlobalDeclarations.ProjectName).StartsWith("METRIC - ") Then
			FileType = ToUpperAFT(GlobalDeclarations.ProjectName).Replace("METRIC - ", "")
		End If

		UpCaseFileType = ToUpperAFT(FileType)
		Select Case UpCaseFileType

			Case "RENVEVIA ARROW DEMO SHOWCASE.ARO"
				' Upper-cases the current scenario's full path so it can be compared with the
				' upper-case literal below.
				UpperscenFullPath = ToUpperAFT(ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).FullPath)
				Select Case UpperscenFullPath

					Case "WELCOME TO THE RENVEVIA ARROW DEMO!/GETTING STARTED WITH RESULTS/GOAL SEEK AND CONTROL (GSC) ADD-ON MODULE"
						GlobalDeclarations.GSCEnabled = True
					' Any other scenario in this project turns the module off. Projects that do
					' not match the case above leave GSCEnabled unchanged.
					Case Else
						GlobalDeclarations.GSCEnabled = False
				End Select

		End Select

	End Sub

#End Region  'SetDemoModulesByScenario

#Region "CheckDemoOK"

	''' <summary>
	''' Returns -1 whatever CheckFileNameOnly is.
	''' </summary>
	Friend Function CheckDemoOK(
	  Optional ByVal CheckFileNameOnly As Boolean = False) _
	 As Integer

		Return -1

	End Function

#End Region  'CheckDemoOK

#Region "DBReview"

	Friend Sub DBReview()

		Dim Form1 As DBShowContent_Form

		' Sets the wait cursor before the form is built, so it shows while the form loads.
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		Form1 = New DBShowContent_Form
		Form1.ShowDialog()
		' A form shown with ShowDialog is not disposed when it closes, so Dispose releases it
		' here.
		Form1.Dispose()

	End Sub

#End Region  'DBReview

#Region "GetRand"

	''' <summary>
	''' Int floors the product, so with Rnd in [0,1) the result runs from 1 to Max. For Max 6,
	''' 6*0.99+1 = 6.94 gives 6 and 6*0+1 gives 1. Max 0 always gives 1.
	''' </summary>
	Friend Function GetRand(
	 ByVal Max As Integer) _
	 As Integer

		Dim Min As Integer

		Min = 1
		Return CInt(Int((Max - Min + 1) * Rnd() + Min))

	End Function

#End Region  'GetRand

#Region "HideDemoMenus"

	Private Sub HideDemoMenus()

		FORMMenus.tb_Help_HowtoOrder.Visible = False
		FORMMenus.tb_Help_ChangeDemoOption.Visible = False

	End Sub

#End Region  'HideDemoMenus

#Region "ShowDBFromCnnct"

	Public Sub ShowDBFromCnnct(
	 ByVal FileDescr As String)

		Dim Form1 As DBShowContent_Form

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		Form1 = New DBShowContent_Form
		' Fills the file name, database name and buttons before the dialog opens, so the form
		' starts with this database already selected.
		Form1.LBL_DBFileName.Text = DBCustom_Mod.GetDBFileName(FileDescr)
		Form1.LBL_DBName.Text = FileDescr
		Form1.BTN_Show.Enabled = True
		Form1.BTN_Print.Enabled = True
		Form1.ShowDialog()
		Form1.Dispose()

	End Sub

#End Region  'ShowDBFromCnnct

#Region "ShowOrderForm"

	Public Sub ShowOrderForm()

	End Sub

#End Region  'ShowOrderForm

#Region "CostDBCreate"

	Friend Sub CostDBCreate()

		Dim DBCreateForm As DBCreate_Cost_Form

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		DBCreateForm = New DBCreate_Cost_Form
		DBCreateForm.ShowDialog()

	End Sub

#End Region  'CostDBCreate

    Friend Sub DBManager()

        Dim Form1 As DBManager_Form

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Form1 = New DBManager_Form
        ' Passing FORMMDI makes it the owner, so the dialog stays in front of the main window.
        Form1.ShowDialog(FORMMDI)

    End Sub

#Region "BuildKeyboardString"

    ''' <summary>
    ''' Fills StringArray with keyboard and mouse help lines and returns the last index used in
    ''' NumArray. Empty entries separate the groups.
    ''' </summary>
    Friend Sub BuildKeyboardString(
     ByRef StringArray() As String,
     ByRef NumArray As Integer)

        NumArray = 0
        ' Starts with 101 slots (0 to 100), which is more than the 28 lines stored below.
        ReDim StringArray(100)
        ' Each store goes to the index NumArray holds after Incr, so the array index advances with
        ' every line.
        Incr(NumArray)
        StringArray(NumArray) = "Selection  - Default Mode (No Tool)"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "CTRL key - If items are not selected - will add items to existing selection."
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "CTRL key - If items are selected - will remove items from existing selection."
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "SHIFT key - Always adds items to existing selection"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "Drag Left to Right - Selects all objects completely inside the box"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "Drag Right to Left - Selects all objects completely or partially inside the box"
        Incr(NumArray)
        StringArray(NumArray) = ""

        Incr(NumArray)
        StringArray(NumArray) = "Pipe Drawing Tool"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "Double-clicking tool - Tool remains active"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "SHIFT key (with orthogonal drawing off) - Draws horizontal or vertical pipes"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "SHIFT key (drawing new pipe with orthogonal drawing on) - Flips the pipe's vertex"
        Incr(NumArray)
        StringArray(NumArray) = ""

        Incr(NumArray)
        StringArray(NumArray) = "Dragging junctions from Toolbox"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "CTRL key - Morphs junction"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "SHIFT key - Splits pipe"
        Incr(NumArray)
        StringArray(NumArray) = ""

        Incr(NumArray)
        StringArray(NumArray) = "Panning on the Workspace"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "Toggle Pan Tool from the Workspace Toolbar (the hand icon)"
        Incr(NumArray)
        StringArray(NumArray) = ""

        Incr(NumArray)
        StringArray(NumArray) = "Moving junctions with connected pipes"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "CTRL key - Move junctions but pipes do not move"
        Incr(NumArray)
        StringArray(NumArray) = ""

        Incr(NumArray)
        StringArray(NumArray) = "Pipe and junction Properties window"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "F2 function key - Highlight feature toggle"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "F5 function key - Jump to next higher pipe or junction"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "CTRL-F5 function key - Jump to next lower pipe or junction"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "SHIFT-F5 function key - Jump to next higher junction of same type"
        Incr(NumArray)
        StringArray(NumArray) = vbTab & "SHIFT-CTRL-F5 function key - Jump to next lower junction of same type"

        ' Trims the array so its upper bound matches the last index written; the unused slots are
        ' dropped.
        If NumArray > 0 Then
            ReDim Preserve StringArray(NumArray)
        End If

    End Sub

#End Region  'BuildKeyboardString

End Module
#End Region  'Version_Mod
