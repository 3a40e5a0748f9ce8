Option Strict Off
Option Explicit On

Imports SharedLib

Imports System.IO.Path
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Web
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing


Imports CodeBase.ModelFileRead_Mod
Imports C1.Win.C1FlexGrid

Partial Module Dialog_Mod
    Dim formCancel As CodeBase.Cancel_Form
    Public SuppressApplyDisplayText As Boolean = False

    Friend Function LaunchWebVideos(UnitsType As unitsystemEnum) As Boolean

        Dim Path As String                  '                  the file path
        Dim WindowState As Integer '  used to indicate EXE to perform
        Dim Wait As Boolean             '                  use to indicate if needs to wait
        Dim CmdLine As String           '            command line string

        Path = "https://docs.vendor.example/documentation/Quick-Start-Videos.htm"
        WindowState = vbNormalFocus
        Wait = False
        CmdLine = ""

        'launch application
        LaunchWebVideos = Common_Mod.LaunchApp(Path, WindowState, Wait, CmdLine)

    End Function

    ''' <summary>
    ''' Builds one report diagram and prints it to FileName as PDF using page configuration 3. Input
    ''' sections come first, and only when the output format asks for model data.
    ''' </summary>
    Friend Sub SaveOutputPDFFile(FileName As String)

        'DESCRIPTION:   This creates a PDF for the case of a project being printed to a PDF file.
        Dim Printout_Form As Print_Form
        Dim PrintDiagram As AFTDiagram
        Dim e As PrintFormatProps
        Dim NumOptions As Integer
        Dim StartingYLocation As Single
        Dim ReportTitle As String
        Printout_Form = New Print_Form
        PrintDiagram = New AFTDiagram

        e = FORMOutput.PrintFormat
        StartingYLocation = 10


        'Establish print formatting used with report
        FORMOutput.SetupPrintFormatting()

        ' Set the standard custom formatting (Output Report)
        PrintDiagram.AFTCustomPagePrinting = True
        PrintDiagram.AFTCustomPrintSectionNewPage = e.PrintSectionNewPage


        'print the select form input information as described by the PrintFormat (Option selected by user)
        If e.PrintModelDataExtra Then
            ' Input sections follow the input form's section choices but use the output font, so
            ' the whole PDF shares one font.
            Dim e2 As PrintFormatProps = FORMInput.PrintFormat

            'Establish print formatting used with report
            FORMInput.SetupPrintFormatting()

            SetContent(e2.General, PrintDiagram, StartingYLocation, e.Font)

            SetContent(e2.Pipe, PrintDiagram, StartingYLocation, e.Font)
            SetContent(e2.Junction, PrintDiagram, StartingYLocation, e.Font)

        End If


        'print the form output information as described by the PrintFormat (Option selected by user)
        SetContent(e.General, PrintDiagram, StartingYLocation, e.Font)
        SetContent(e.Pipe, PrintDiagram, StartingYLocation, e.Font)
        SetContent(e.Junction, PrintDiagram, StartingYLocation, e.Font)

        'Add empty goText object to prevent error in Print method of RENVEVIADiagram
        PrintDiagram.Document.Add(New Northwoods.Go.GoText)

        ' After printing, the printed configuration is written back to slot 3, so later uses of
        ' slot 3 start with this file name and PDF export.
        PrintDiagram.AFTPageConfiguration = PrintPageConfigs(3).Clone
        PrintDiagram.AFTPageConfiguration.Filename = FileName
        PrintDiagram.AFTPageConfiguration.ExportAs = ExportEnum.pdf

        PrintDiagram.Print()

        'Save Updated Printer Configurations
        PrintPageConfigs(3) = PrintDiagram.AFTPageConfiguration.Clone

    End Sub

    ''' <summary>
    ''' LocalFont is replaced only when the user presses OK; cancelling or any exception leaves it
    ''' unchanged.
    ''' </summary>
    Friend Sub FontSelectDialogGeneral(ByRef LocalFont As Font, ByRef CancelOp As Boolean)
        Dim FontBold As System.Drawing.FontStyle
        Dim FontItalic As System.Drawing.FontStyle
        Dim FontUnderline As System.Drawing.FontStyle
        Dim FontStrikeout As System.Drawing.FontStyle
        Dim LocalFD As FontDialog

        FontBold = System.Drawing.FontStyle.Regular
        FontItalic = System.Drawing.FontStyle.Regular
        FontUnderline = System.Drawing.FontStyle.Regular
        FontStrikeout = System.Drawing.FontStyle.Regular
        CancelOp = False
        Try

            ' This dialog is shared with FontSelectDialog, which sets its own 6 to 42 limits, so
            ' each caller sets size limits before showing it.
            LocalFD = FORMMDI.CMDialogFont
            With LocalFD
                .FontMustExist = True
                .MinSize = 1
                .MaxSize = 96

                If LocalFont.Bold Then FontBold = System.Drawing.FontStyle.Bold
                If LocalFont.Italic Then FontItalic = System.Drawing.FontStyle.Italic
                If LocalFont.Underline Then FontUnderline = System.Drawing.FontStyle.Underline

                If LocalFont.Strikeout Then FontStrikeout = System.Drawing.FontStyle.Strikeout

                ' Each style variable stays Regular, which is 0, unless its flag is set, so OR-ing
                ' them gives just the styles LocalFont has.
                .Font = New Font(LocalFont.Name, LocalFont.Size, FontBold Or FontItalic Or FontUnderline Or FontStrikeout)

                If LocalFD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    LocalFont = LocalFD.Font
                End If

            End With
        Catch ex As Exception
            Exit Sub
        End Try

        LocalFD = Nothing

    End Sub

    ''' <summary>
    ''' Warns when any pipe list entry in any scenario contains "Copper Tubing"; the case-sensitive
    ''' search stops at the first match. Scenarios count from 1 and pipes from 0. With more than one
    ''' scenario, the message also asks the user to start in the Base Scenario.
    ''' </summary>
    Private Sub CheckCooperTubing()

        Dim NameRead As Boolean
        Dim PipeListData As String
        Dim i As Integer    'loop counter for the pipes
        Dim j As Integer    'loop counter for the scenarios
        Dim Msg As String

        NameRead = False

        For j = 1 To ScenarioMgr.NumScenarios

            With ScenarioMgr.Scenario(j)
                For i = 0 To .NumScenarioPipes - 1

                    PipeListData = .ScenarioPipeListData(i)
                    If PipeListData.IndexOf("Copper Tubing") >= 0 Then
                        NameRead = True
                        Exit For
                    End If
                Next i
            End With

            ' The inner Exit For only leaves the pipe loop, so this check is what ends the
            ' scenario loop.
            If NameRead Then Exit For
        Next j

        If NameRead Then
            If ScenarioMgr.NumScenarios > 1 Then
                Msg = "This model is using Copper Tubing in one or more scenarios. The library has been updated to correct the inner diameter of Copper Tubing. Please open each pipe and verify the data (press F5 to jump from pipe to pipe). This should be done starting in the Base Scenario."
            Else
                Msg = "This model is using Copper Tubing. The library has been updated to correct the inner diameter of Copper Tubing. Please open each pipe and verify the data (press F5 to jump from pipe to pipe)."
            End If

            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Same scan and messages as CheckCooperTubing, but for "Stainless Steel".
    ''' </summary>
    Private Sub CheckStainlessSteel()
        Dim NameRead As Boolean
        Dim PipeListData As String
        Dim i As Integer    'loop counter for the pipes
        Dim j As Integer    'loop counter for the scenarios
        Dim Msg As String

        NameRead = False

        For j = 1 To ScenarioMgr.NumScenarios

            With ScenarioMgr.Scenario(j)
                For i = 0 To .NumScenarioPipes - 1

                    PipeListData = .ScenarioPipeListData(i)
                    If PipeListData.IndexOf("Stainless Steel") >= 0 Then
                        NameRead = True
                        Exit For
                    End If
                Next i
            End With

            If NameRead Then Exit For
        Next j

        If NameRead Then
            If ScenarioMgr.NumScenarios > 1 Then
                Msg = "This model is using Stainless Steel in one or more scenarios. The library has been updated to correct the roughness of Stainless Steel. Please open each pipe and verify the data (press F5 to jump from pipe to pipe). This should be done starting in the Base Scenario."
            Else
                Msg = "This model is using Stainless Steel. The library has been updated to correct the roughness of Stainless Steel. Please open each pipe and verify the data (press F5 to jump from pipe to pipe)."
            End If

            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub


    Friend Function CheckForDemo2File(ByVal FileNum As Integer) As Integer

        Dim iReadField As Integer
        Dim LineLengths() As Integer
        Dim PrimaryHeadingNumber As Integer
        Dim NumRead As Integer
        Dim SearchHeading As String
        Dim FoundFieldID As Boolean
        Dim FoundPrimaryHeading As Boolean

        ' Errors are trapped only in EXE_Mode, and a trapped error returns 0.
        If EXE_Mode Then On Error GoTo PROC_NO_DEMOFILE_ERR

        CheckForDemo2File = 0

        ' The two spaces between the words are part of the heading searched for.
        SearchHeading = "[SCENARIO  MANAGER]"
        PrimaryHeadingNumber = 0
        FoundFieldID = False

        NEWFindHeading(FileNum, SearchHeading, PrimaryHeadingNumber, FoundFieldID, FoundPrimaryHeading)


        ' A nonzero result from NEWFindHeading returns 0. When it reports zero, the result is -2
        ' outside EXE_Mode, -1 when DemoType is 2, and 1 otherwise.
        If PrimaryHeadingNumber <> 0 Then
            Exit Function
        End If

        'There is no Demo2 File
        If Not EXE_Mode Then

            'Clear control case
            CheckForDemo2File = -2

        Else
            If DemoType = 2 Then
                'functional control
                CheckForDemo2File = -1
            Else
                CheckForDemo2File = 1
            End If

        End If

        Exit Function

PROC_NO_DEMOFILE_ERR:
        On Error GoTo 0
    End Function

    Private Sub CopyDBField(ByVal FieldID As Integer, ByVal FromFileNum As Integer, ByVal ToFileNum As Integer)

        Dim DBSectionHeading As String
        Dim CustomLengths() As Integer
        Dim NumRead As Integer
        Dim Discard As String
        Dim ReadDB As Integer
        Dim RecordLine() As String

        ' Errors are trapped only in EXE_Mode, where they end the copy with no message.
        If EXE_Mode Then On Error GoTo PROC_ERR

        ReadDB = 0

        ' For junction types the loop visits custom headers 1 to eNumCustomDBSheets, one section
        ' per pass. For any other field ReadDB stays 0, so one section is copied and the loop
        ' ends.
        Do

            'Read database field
            Select Case FieldID
                Case eDBSheetFields.eJctType
                    ReadDB = ReadDB + 1
                    DBSectionHeading = AllJctTypeObj.GetCustomHeader(ReadDB)

                Case Else

                    DBSectionHeading = DatabaseObj(1).GetDBSectionHeader(FieldID)

            End Select

            NEWFindHeading(FromFileNum, DBSectionHeading, NumRead, False, False)

            ' A zero from NEWFindHeading is taken to mean the section exists; its heading and the
            ' lines after it are then copied.
            If NumRead = 0 Then
                'There is custom coefficient data to load
                Print(ToFileNum, " ")
                Print(ToFileNum, DBSectionHeading)
                While Not EOF(FromFileNum)
                    Discard = LineInput(FromFileNum)

                    ' A blank or whitespace-only line ends the section and is not copied; end of
                    ' file also ends it.
                    If String.IsNullOrWhiteSpace(Discard) Then Exit While

                    'Print Discarded Data
                    Print(ToFileNum, Discard)

                End While
            End If

            'Setup for next DB custom junction instance
            If ReadDB = eDBSheetFields.eNumCustomDBSheets Then
                ReadDB = 0
            End If

        Loop Until ReadDB = 0

PROC_NO_CUSTOMFIELD_EXIT:
        Exit Sub

PROC_ERR:

        On Error GoTo 0
    End Sub

    Friend Sub DispErrMsg(ByVal ErrLocation As String, ByVal FileWrittenAppNumber As appNumbers, ByVal FileWrittenVer As Single, ByVal FileWrittenByRevision As String)

        Dim Message As String
        Dim LocalAppVersionDisp As String

        Message = "An error occurred reading file into " & AFTAppName & "."

        Message = Message & vbNewLine & ErrLocation & "."
        Message = Message & vbNewLine & "Using " & AppName & " defaults."
        Message = Message & vbNewLine


        If FileWrittenAppNumber = appNumbers.appNumberCurrent Then
            LocalAppVersionDisp = AFTAppNameVer
        Else
            ' FileWrittenVer is formatted with the current culture, so 9.0 shows as "9", and 10.5
            ' shows as "10,5" under a comma-decimal culture.
            LocalAppVersionDisp = "RENVEVIA " & GetAppNameFromNumber(FileWrittenAppNumber) & " " & FileWrittenVer.ToString()
        End If

        ' A three-character build gets "1" appended, so "123" displays as "1231". An empty build
        ' leaves out the "File Written by" line.
        If FileWrittenByRevision.Length = 3 Then FileWrittenByRevision = FileWrittenByRevision & "1"
        If FileWrittenByRevision.Length > 0 Then Message = Message & vbNewLine & "File Written by : " & LocalAppVersionDisp & " - Build " & FileWrittenByRevision

        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub


    ''' <summary> Sets up basic printer properties according to the windows being printed.  </summary>
    ''' <remarks> This global subroutine sets up basic printer properties according to the windows 
    '''           being printed for the application.  It is used because both the File/Print option 
    '''           and the File/Print Preview option require the same printer values.
    ''' </remarks>
    ''' <param name="PrimaryWindow"> The common setup intent </param>
    Friend Sub SetBasicPrinterProperties(Optional ByVal PrimaryWindow As Integer = 0)

        Dim xPrintFormWindow As CodeBase.Print_Form

        xPrintFormWindow = Print_Form

        'With the appropriate specification, set basic printer properties (at least) as things normally are and hope that the basic printing rules will accomplish the rest

        Select Case PrimaryWindow

            ' Only windows 1 and 5 take monochrome, background picture and grid from their form,
            ' where any nonzero flag means True. Windows 0, 2, 3 and 4 turn these off, and any
            ' other value leaves the print form as it was. No case prints selected or hidden
            ' objects.
            Case 0

                xPrintFormWindow.Monochrome = False
                xPrintFormWindow.PrintSelectedObjects = False
                xPrintFormWindow.PrintHiddenObjects = False
                xPrintFormWindow.PrintBackgroundPicture = False

                xPrintFormWindow.PrintGrid = False

            Case 1 'Workspace

                xPrintFormWindow.Monochrome = (FORMWorkspace.AllBW <> 0)
                xPrintFormWindow.PrintSelectedObjects = False
                xPrintFormWindow.PrintHiddenObjects = False
                xPrintFormWindow.PrintBackgroundPicture = (FORMWorkspace.PrintBackgroundPicture <> 0)
                xPrintFormWindow.PrintGrid = (FORMWorkspace.PrintGrid <> 0)

            Case 2

                xPrintFormWindow.Monochrome = False
                xPrintFormWindow.PrintSelectedObjects = False
                xPrintFormWindow.PrintHiddenObjects = False
                xPrintFormWindow.PrintBackgroundPicture = False
                xPrintFormWindow.PrintGrid = False

            Case 3, 4

                xPrintFormWindow.Monochrome = False
                xPrintFormWindow.PrintSelectedObjects = False
                xPrintFormWindow.PrintHiddenObjects = False
                xPrintFormWindow.PrintBackgroundPicture = False

                xPrintFormWindow.PrintGrid = False

            Case 5 'Visual Output

                xPrintFormWindow.Monochrome = (FORMVisual.AllBW <> 0)
                xPrintFormWindow.PrintSelectedObjects = False
                xPrintFormWindow.PrintHiddenObjects = False
                xPrintFormWindow.PrintBackgroundPicture = (FORMVisual.PrintBackgroundPicture <> 0)

                xPrintFormWindow.PrintGrid = (FORMVisual.PrintGrid <> 0)

        End Select

        xPrintFormWindow = Nothing
    End Sub

    ''' <summary>
    ''' Returns the longest text length in a grid column. Each line of a multi-line header in row 0
    ''' counts separately, so "Flow" over "Rate (gpm)" gives 10. With no As clause, the result is an
    ''' Object.
    ''' </summary>
    Private Function FindMaxColumnCharacters(ByVal GridControl As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Column As Integer)

        Dim Count As Long
        Dim Length As Long
        Dim MaxLength As Long
        Dim Pos As Integer
        Dim CompareText As String
        Dim SourceText As String

        ' In EXE_Mode an error jumps to the end, and the function returns Nothing.
        If EXE_Mode Then On Error GoTo PROC_ERR

        MaxLength = 0

        'Find header maximum length
        Pos = -1
        SourceText = GridControl.TextMatrix(0, Column).Trim

        Do

            If Pos >= 0 Then
                SourceText = CommonStrings.RightX(SourceText, Pos + 2).Trim
            End If

            Pos = SourceText.IndexOf(vbNewLine)

            If Pos >= 0 Then
                CompareText = SourceText.Substring(0, Pos)
            Else
                CompareText = SourceText.Trim
            End If

            If CompareText.Length > MaxLength Then
                MaxLength = CompareText.Length
            End If

        Loop Until Pos = -1

        'Find other row length
        For Count = 1 To GridControl.Rows - 1
            ' The trimmed text is written back into the grid, so every data cell in this column
            ' loses its surrounding spaces.
            GridControl.TextMatrix(Count, Column) = GridControl.TextMatrix(Count, Column).Trim
            Length = GridControl.TextMatrix(Count, Column).Length
            If Length > MaxLength Then
                MaxLength = Length
            End If
        Next Count

        FindMaxColumnCharacters = MaxLength

PROC_ERR:

    End Function

    Friend Sub FontSelectDialog()
        'DESCRIPTION:   Allows user to select report printing output fonts.
        Dim Status As DialogResult
        Dim LocalFD As FontDialog
        ' An unassigned FontStyle is 0, which is Regular, so a false flag adds no style.
        Dim FontBold, FontItalic As System.Drawing.FontStyle

        LocalFD = FORMMDI.CMDialogFont
        With LocalFD
            .FontMustExist = True
            .MinSize = 6
            .MaxSize = 42
            If PrintFontBold Then FontBold = System.Drawing.FontStyle.Bold
            If PrintFontItalic Then FontItalic = System.Drawing.FontStyle.Italic

            .Font = New Font(PrintFontName, PrintFontSize, FontBold Or FontItalic)
            ' Cancelling returns before any Print font setting changes.
            Status = .ShowDialog

            'Return if cancel button is selected
            If Status = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            'Return and show error message if error is detected
            If Err.Number Then
                Dim sb As New StringBuilder("The following error occurred while selecting fonts:")
                sb.AppendLine()
                sb.AppendLine()
                sb.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))

                ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'Set report font variables
            PrintFontName = .Font.Name
            PrintFontSize = .Font.Size
            PrintFontBold = .Font.Bold
            PrintFontItalic = .Font.Italic
        End With

        LocalFD = Nothing

    End Sub

    Private Sub OnFileOPen_HelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HelpSource.HelpLinks(HelpSource.HelpEnum.Open_Menu).OpenHelpFile()
    End Sub


    ''' <summary> Provides a simplified way to select a help topic from one location.  </summary>
    ''' <remarks> This subroutine was created to provide a simplified way to select a help topic from
    '''           one location.  This subroutine is intended to be placed in a general module that 
    '''           can be accessed by all forms and classes within a Project.
    ''' </remarks>
    Friend Sub Get_Help(ByVal HelpTopic As Integer)

        If UseURLHelpLinks Then

        Else
            ' The topic number is passed as text with HelpNavigator.TopicId, which looks up a
            ' numeric context id in the help file.
            Help.ShowHelp(FORMMDI, FORMMDI.Application_Help.HelpNamespace, HelpNavigator.TopicId, CStr(HelpTopic))
        End If

    End Sub


    ''' <summary>
    ''' English units open the overview directly, SI opens the metric overview, and any other unit
    ''' system opens nothing.
    ''' </summary>
    Friend Sub Get_ExamplesHelp(ByVal UnitsType As unitsystemEnum, ByVal HelpTopic As Integer)

        'code developing multi-level accessible help for Metric Examples
        'NOTE: The "_Metric" part of these pgs is used in this subroutine
        Select Case UnitsType
            Case unitsystemEnum.unitsystemEnglish
                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview).OpenHelpFile()
            Case unitsystemEnum.unitsystemSI
                'Update Help Name Space for Examples context
                Dim DLLVer As String = ""
                ' The metric URL on the shared help entry is rewritten on each call. When the app
                ' number matches none of these, the entry keeps its current URL.
                If GetAppNumber(DLLVer) = appNumbers.appNumberFathom Then
                    HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/fathom14metric/Examples/Overview.html"
                Else
                    DLLVer = ""
                    If GetAppNumber(DLLVer) = appNumbers.appNumberArrow Then
                        HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/arrow11metric/Examples/Overview.html"
                    Else
                        DLLVer = ""
                        If GetAppNumber(DLLVer) = appNumbers.appNumberImpulse Then
                            HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/impulse11metric/Examples/Overview.html"
                        Else
                            DLLVer = ""
                            If GetAppNumber(DLLVer) = appNumbers.appNumberXStream Then
                                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/xstream4metric/Examples/Overview.html"
                            End If
                        End If
                    End If

                End If

                'open the examples help using the internet
                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).OpenHelpFile()

        End Select

    End Sub

    ''' <summary>
    ''' Stores the [Reference] text in scenario 1 and OutputData. ErrFlag keeps NEWFindHeading's
    ''' value when above 0, and is set to 0 once the heading is handled, even when no text follows
    ''' it.
    ''' </summary>
    Private Sub LoadReference(ByVal FileNum As Integer, ByRef ErrFlag As Integer)
        'DESCRIPTION:   This subroutine gets the output reference information from the AFM file.
        Dim TextRead As String
        Dim NewOutputReference As String
        Dim SearchHeading As String

        'Print Reference Info if available
        SearchHeading = "[Reference]"

        NEWFindHeading(FileNum, SearchHeading, ErrFlag, False, False)

        If ErrFlag > 0 Then Exit Sub

        If Not NewEOF(FileNum) Then
            ' The first line after the heading is always taken, even if it starts a new section.
            ' Later lines are added until one starts with "[" or the file ends. Each line is
            ' trimmed, and empty lines stay as blank lines.
            TextRead = NewLineInput(FileNum)
            NewOutputReference = TextRead.Trim

            Do While Not NewEOF(FileNum)
                TextRead = NewLineInput(FileNum)
                If Not String.IsNullOrEmpty(TextRead) Then
                    ' Empty text must be skipped before Substring(0, 1), which throws on an empty
                    ' string. A line with spaces before "[" does not end the section, because the
                    ' test runs before Trim.
                    If TextRead.Substring(0, 1) = "[" Then Exit Do
                End If
                NewOutputReference = NewOutputReference & vbNewLine & TextRead.Trim
            Loop

            If Not String.IsNullOrEmpty(NewOutputReference) Then
                ScenarioMgr.Scenario(1).ResetOutputReference(NewOutputReference)
                OutputData.OutputReference = NewOutputReference
            End If

        End If

        ErrFlag = 0

    End Sub

    Friend Function ProjectPathNameLocked(ByVal filename As String) As String


        Dim fname As String
        Dim fileext As String
        Dim newext As String
        Dim index As Integer

        Try

            ' The lock name keeps the model's folder and base name and replaces each extension
            ' character with the text CommonStrings.AFTtoAsc gives for it. The lock therefore sits
            ' beside the model, where anyone opening the same path will find it. Empty and
            ' untitled names give "".
            If (filename <> "" And Not CommonStrings.ToUpperAFT(filename) = "UNTITLED") Then
                ' With no dot, LastIndexOf returns -1, Substring throws, and the catch returns "".
                ' For example, "C:\m\pipe.aro" becomes "C:\m\pipe." followed by the three
                ' converted characters.
                fname = filename.Substring(0, filename.LastIndexOf("."))
                fileext = filename.Substring(filename.LastIndexOf(".") + 1)
                newext = ""

                For index = 0 To fileext.Length - 1
                    newext = newext & CommonStrings.AFTtoAsc(fileext(index)).ToString()
                Next

                ProjectPathNameLocked = fname & "." & newext

            Else
                ProjectPathNameLocked = ""

            End If

        Catch ex As Exception
            ProjectPathNameLocked = ""
        End Try
    End Function

    Friend Function LockBuildFile(ByVal override As Boolean, Optional ByRef newfilename As String = "") As Boolean

        Dim fname As String
        Dim lockFile As TextWriter
        Dim freader As TextReader
        Dim lock As String
        Dim locking_user As String
        Dim messagestring As String

        Try

            ' Locking is skipped when this session already holds the lock for this path, when the
            ' model is untitled, or when the path has no dot to build a lock name from.
            If (ProjectPathNamePrev = ProjectPathName Or (CommonStrings.ToUpperAFT(ProjectPathName) = "UNTITLED") Or Not ProjectPathName.Contains(".")) Then
                'new file or file being editing again, dont lock
            Else
                ' did the project path name previously change? if so unlock previous project path name
                ' was name changed to something other than a just a new file
                ' was name changed to something other than an already edited file

                ' possibly a just renamed file or previously loaded then reused name
                fname = ProjectPathNameLocked(ProjectPathNamePrev)
                ' The lock written for the previous path is removed first, so renaming or opening
                ' another model releases the old one. Its attributes are reset because every lock
                ' is created Hidden. An empty previous path gives an empty lock name, which
                ' File.Exists reports as missing.
                If (File.Exists(fname)) Then
                    System.IO.File.SetAttributes(fname, IO.FileAttributes.Normal)
                    Kill(fname)
                End If

                'new file or just rename it or existing editing file
                fname = ProjectPathNameLocked(ProjectPathName)

                'File name changed, did it exist already?

                If (File.Exists(fname)) Then

                    ' With override set, an existing lock is deleted without asking, even one held
                    ' by another user, and it is replaced by this session's lock.
                    If override Then
                        ' override lock and delete it 
                        System.IO.File.SetAttributes(fname, IO.FileAttributes.Normal)
                        Kill(fname)
                    Else
                        'lets see is the user wants to override the file lock
                        ' open file and read lock info

                        freader = My.Computer.FileSystem.OpenTextFileReader(fname)
                        ' The whole lock text is shown in the message and, for the cancel choice,
                        ' copied to the clipboard.
                        lock = freader.ReadToEnd
                        freader.Close()

                        ' parse off the user name at end of lock
                        Using LockMsg As New General_RadioButtons_Form

                        ' The locking user's name is read from the end of the lock text, after the
                        ' last "User: " marker. Only the text after the last backslash is kept, so
                        ' a domain prefix is dropped.
                        locking_user = lock.Substring(lock.LastIndexOf("User: ") + 6)
                        If (locking_user.Contains("\")) Then
                            locking_user = locking_user.Substring(locking_user.LastIndexOf("\") + 1)
                        End If
                        locking_user = locking_user.Trim

                        messagestring = ""
                        messagestring = messagestring + "The model file you are attempting to open is locked by another user." & vbNewLine & vbNewLine
                        messagestring = messagestring + "File Path:" & vbNewLine & vbNewLine
                        messagestring = messagestring + "     " & ProjectPathName & vbNewLine & vbNewLine
                        messagestring = messagestring + "Lock Details: " & vbNewLine & vbNewLine
                        messagestring = messagestring + lock + vbNewLine
                        messagestring = messagestring + "WARNING:" & vbNewLine
                        messagestring = messagestring + "Changes made by " & locking_user & " will be lost if you choose to remove the lock"
                        messagestring = messagestring + " and save the model in its current location." & vbNewLine


                        ' give user choice to remove the lock or cancel the operation

                        LockMsg.Text = "Model File Locked By Another User"
                        LockMsg.LBL_GeneralOptions.Text = messagestring
                        LockMsg.NumOptions = 3
                        LockMsg.OPT_GeneralOptions_Option1.Text = "Remove the lock and open the model file"
                        LockMsg.OPT_GeneralOptions_Option2.Text = "Copy model file to new name and open this new file"
                        LockMsg.OPT_GeneralOptions_Option3.Text = "Cancel the operation (and copy info to clipboard)"
                        ' In EXE_Mode the cancel choice is preselected, so pressing OK straight
                        ' away leaves the lock in place; otherwise removal is preselected.
                        If EXE_Mode = False Then
                            LockMsg.OPT_GeneralOptions_Option1.Checked = True
                        Else
                            LockMsg.OPT_GeneralOptions_Option3.Checked = True
                        End If

                        LockMsg.ArrangeForm(False)

                        ' pick message option

                        LockMsg.HelpID = -1
                        ' Removing the lock falls through to write this session's own lock and
                        ' return True. The copy and cancel choices return False, so the caller
                        ' must not go on with ProjectPathName. After a copy, newfilename holds the
                        ' path of the copy to open instead.
                        If LockMsg.ShowDialog = DialogResult.OK Then
                            ' Yes Lets Delete the lock or copy it to a new name or cancel copy to clipboard
                            ' and end the operation

                            If LockMsg.OPT_GeneralOptions_Option1.Checked Then
                                ' option 1 = yes lets remove the lock and continue saving and opening
                                ' delete the lock file

                                ' new filename should be given from the file/saveas command
                                System.IO.File.SetAttributes(fname, IO.FileAttributes.Normal)
                                Kill(fname)

                            End If

                            If LockMsg.OPT_GeneralOptions_Option2.Checked Then
                                ' Option 2 = copy file to new name and open the copied file
                                Dim saveasdlg As SaveFileDialog = GetFileSaveAsDialog()
                                Dim saveas_cancel As Boolean = False
                                saveasdlg.InitialDirectory = ProjectDir
                                saveasdlg.FileName = ProjectPathName
                                saveasdlg.Title = "Choose a New Name for the Model File"

                                ' The save dialog reopens until the user picks a different name
                                ' that either does not exist or may be overwritten. Declining the
                                ' overwrite reopens it, and cancelling it returns False with no
                                ' lock written.
                                While saveas_cancel = False
                                    If saveasdlg.ShowDialog = DialogResult.OK Then

                                        If ProjectPathName = saveasdlg.FileName Then
                                            'new name cannot be the same as the original file
                                            ShowMessage("Please choose a file name that is different from the original file name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, , MessageBoxDefaultButton.Button1)

                                        Else
                                            ' GetFileSaveAsDialog turns the built-in overwrite
                                            ' prompt off, so the overwrite question is asked here.
                                            If File.Exists(saveasdlg.FileName) Then

                                                If ShowMessage("Do you want to overwrite '" & saveasdlg.FileName & "'?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, , MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                    'new file exists but do overwrite it

                                                    My.Computer.FileSystem.CopyFile(ProjectPathName, saveasdlg.FileName, True)

                                                    newfilename = saveasdlg.FileName
                                                    saveas_cancel = True
                                                    LockBuildFile = False
                                                    Exit Function
                                                End If

                                            Else
                                                My.Computer.FileSystem.CopyFile(ProjectPathName, saveasdlg.FileName, True)

                                                newfilename = saveasdlg.FileName
                                                saveas_cancel = True
                                                LockBuildFile = False
                                                Exit Function
                                            End If


                                        End If
                                    Else
                                        saveas_cancel = True
                                        LockBuildFile = False
                                        Exit Function

                                    End If
                                End While


                            End If

                            If LockMsg.OPT_GeneralOptions_Option3.Checked Then
                                ' copy the info to clipboard 
                                Clipboard.SetText(messagestring)
                                LockBuildFile = False
                                Exit Function

                            End If

                        Else
                            ' user cancelled return false
                            LockBuildFile = False
                            Exit Function

                        End If
                        End Using

                    End If
                End If

                ' it was deleted or didnt exist before, lock it , create the lock file
                ProjectPathNamePrev = ProjectPathName
                ' The path was just recorded as the previous one. A later call for the same path
                ' therefore skips locking, and a call for another path deletes this lock first.
                lockFile = My.Computer.FileSystem.OpenTextFileWriter(fname, False)
                lockFile.WriteLine("     Date: " & Now.ToShortDateString)
                lockFile.WriteLine("     Time: " & Now.ToShortTimeString)
                lockFile.WriteLine("     Computer: " & My.Computer.Name)
                ' The lock reader finds the user after the last "User: " marker, so this label
                ' must keep its exact text and stay after the other lines.
                lockFile.WriteLine("     User: " & My.User.Name)
                lockFile.Close()
                ' The lock is hidden; every delete of a lock first resets its attributes to
                ' Normal.
                System.IO.File.SetAttributes(fname, System.IO.FileAttributes.Hidden)

            End If

            'return true indicating the file is ready to be processed
            LockBuildFile = True

        Catch ex As Exception
            ' Any exception while locking still returns True, so a lock problem never stops the
            ' model from being processed.
            LockBuildFile = True

        End Try

    End Function


    ''' <summary>
    ''' Each call returns a new dialog with the overwrite prompt off, so callers confirm overwrites
    ''' themselves. The name box shows "*.aro" until a caller sets FileName.
    ''' </summary>
    Public Function GetFileSaveAsDialog() As SaveFileDialog
        Dim saveDialog As New SaveFileDialog

        With saveDialog
            .OverwritePrompt = False
            .CheckPathExists = True
            .Title = "Save As"


            .Filter = "Arrow (*.aro)|*.aro"
            .FilterIndex = 1
            .DefaultExt = "aro"
            .FileName = "*.aro"

        End With

        Return saveDialog
    End Function


End Module
