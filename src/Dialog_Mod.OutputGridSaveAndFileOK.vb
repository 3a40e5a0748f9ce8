' Writes the program's output views (grids, trees and list boxes) and its optimization preferences
' to an open VB file number, and handles two kinds of file opening. One path imports tab-separated
' graph data into new chart series. The other opens the model file tied to the current page,
' offering a recovery file first, and then refreshes menus, recent-file lists and timers. FileOK
' reads the first line of an already-loaded model file, identifies which application and version
' wrote it, and tells the caller whether loading may continue. The save routines share a
' convention: the caller opens the file number, and each routine only prints to it.
Imports System.Diagnostics
Imports System.IO
Imports System
Imports System.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraLayout

Partial Module Dialog_Mod

#Region "Code for file open dialog"

#Region " Code for Opening Graph Data dialog "

    '============================================================================
    'OpenGraphData
    'Reads graph data and plots it.
    'This is mostly a test subroutine.
    '============================================================================
    Friend Sub OpenGraphData()

        ' The first data line fixes the number of series, and every later line adds one point to
        ' each series in the same column order. Series are attached to the chart only after the
        ' whole file is read.
        Dim i As Integer
        Dim File1 As String
        Dim Lines() As String
        Dim Line1 As String
        Dim S1() As String
        Dim NumSeries As Integer
        Dim NumPts As Integer
        Dim Series1 As Series
        Dim SeriesList As New List(Of Series)
        Dim DialogResult1 As DialogResult
        Dim TitleString As String = "Import Graph Data"
        Dim Filter As String = ("Text (*.txt)|*.txt|" & "Data (*.dat)|*.dat|" & "All (*.*)|*.*")
        Dim FileExtension As String = ".txt"
        Dim Filename As String = "*.txt"
        DialogResult1 = DisplayOpenFileDialog(Title:=TitleString,
                                              Filter:=Filter,
                                              DefaultExt:=FileExtension,
                                              FileName:=Filename)

        If DialogResult1 = Windows.Forms.DialogResult.OK Then

            File1 = My.Computer.FileSystem.ReadAllText(FORMMDI.CMDialogOpen.FileName)
            ' The text is split on carriage returns only, so a CR-LF file leaves a line feed at
            ' the start of each later line. A trailing empty piece has no tab, so S1.Length - 1 is
            ' 0 and it adds no points.
            Lines = File1.Split(Microsoft.VisualBasic.Chr(13))
            For Each Line1 In Lines
                S1 = Line1.Split(vbTab)

                ' Columns are counted from the first line only. For example, "0<TAB>1<TAB>2" gives
                ' NumSeries = 2, with column 0 as X and columns 1 and 2 as Y values.
                If SeriesList.Count = 0 Then
                    'Could allow user to specify the number of series if the number of columns varies.
                    NumSeries = S1.Length - 1
                    For i = 1 To NumSeries
                        Series1 = FORMGraph.GraphSeriesSwiftNew()
                        With Series1
                            ' The number is the chart's existing series count plus the series
                            ' already created in this import. With 3 series on the chart, the new
                            ' ones are labelled 3, 4, 5 and so on.
                            .LegendText = "Imported [Series " & FORMGraph.GRA_Data.Series.Count + SeriesList.Count & "]"
                            .Tag = "Imported [Series " & FORMGraph.GRA_Data.Series.Count + SeriesList.Count & "]"
                        End With
                        SeriesList.Add(Series1)
                    Next i
                End If

                NumPts = S1.Length - 1
                ' Column i goes to SeriesList(i - 1), so Y column 1 feeds the first imported
                ' series.
                For i = 1 To NumPts

                    'S1(0) is the x-value.
                    'S1(i) is the y-value for each series.
                    FORMGraph.GraphSeriesAddPoint(s:=SeriesList(i - 1),
                                                  X:=CSng(S1(0)),
                                                  Y:=CSng(S1(i)),
                                                  ComparePrev:=True)

                Next i

            Next Line1

            For Each Series1 In SeriesList
                FORMGraph.GRA_Data.Series.Add(Series1)
                ' Each series is added before it is formatted, so Count - 1 is the index of the
                ' series just added.
                FORMGraph.FormatSeriesLine(icount:=FORMGraph.GRA_Data.Series.Count - 1,
                                           dss:=Series1)
            Next Series1

        End If

    End Sub  'OpenGraphData

#End Region
    '====================================================================================================================
    'OpenNamedBuildFile
    'If a file name is associated with the current page, then it is opened and connected to the named build button.
    'This sub is only called if a page already has a file name.  Because of that, we do not need to worry about
    'canceling the name build dialog.
    '====================================================================================================================

    Friend Sub OpenNamedBuildFile()


        ' The application stays disabled, and background saves are stopped, until the model has
        ' been cleared and reloaded, so no save can run against a half-loaded model.
        FORMMDI.SetAppEnabled(False)

        If EXE_Mode Then On Error Resume Next
        Dim ErrorFlag As Integer = 0
        FORMMDI.StopThreadedSaveTimers()
        Cursor.Current = Cursors.Default

        ' The model is marked as saved before the workspace is cleared, so clearing it does not
        ' count as an unsaved change.
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        If Not ErrorTrap Then On Error GoTo 0
        FORMWorkspace.DiagramWS.AFTClear()

        ' The recovery choice has to be made before OpenBuildFile runs, because Yes swaps the
        ' recovery file in as the file to open and No deletes it.
        If FileIO_Mod.RecoveryFileExists() Then
            Dim Message As String = "A recovery file for this model was found which may indicate that the application closed unexpectedly. Would you like to open this recovery file?"
            Message += vbCrLf & vbCrLf & "YES: The current file will be renamed to '(Original)…', and the recovery file will be opened."
            Message += vbCrLf & vbCrLf & "NO: The recovery file will be deleted, and the current file will be opened."


            Dim DialogResult1 As DialogResult = ShowMessage(Message,
                                                            MessageBoxButtons.YesNo,
                                                            MessageBoxIcon.Warning)

            If DialogResult1 = DialogResult.Yes Then
                FileIO_Mod.UseRecoveryFile()
            Else
                FileIO_Mod.DeleteRecoveryFile()
            End If
        End If

        ' ErrorFlag comes back 0 on success and -1 on a failure that FileOK or the loader
        ' rejected.
        OpenBuildFile(ErrorFlag)


        If EXE_Mode Then On Error Resume Next

        If ErrorFlag = 0 Then

            SetWindowCaptions()

            UpdateEditMenus()
            UpdateWorkspaceLabelFonts()

            ' The recent-file list is updated in memory first and then shown on the menus. Only
            ' after that is it written to the INI file.
            Update_INI_LastFiles()
            Update_LastFileOnMenus()
            Write_INI_Lastfiles()

            UpdateRecentFluidList()
            ArrangeWorkspaceToolbox()
            ' Threaded save timers are restarted only after a successful load. On failure they
            ' stay stopped.
            FORMMDI.StartThreadedSaveTimers()

        Else
#Disable Warning IDE0079 ' Remove unnecessary suppression (explicitly specified info message is not a problem)
#Disable Warning BC42016 ' Conversion from 'Decimal' to integer
            ' A fatal load failure (-1) falls back to a new, empty model, so the workspace is
            ' never left holding a partly loaded one.
            If ErrorFlag = -1 Then FORMMDI.MNU_FileNew()
        End If

        WorkspaceChangeFlag = True
#Enable Warning BC42016 ' Conversion from decimal to integer
#Enable Warning IDE0079 ' Remove unnecessary suppression (explicitly specified info message is not a problem)

        ' These steps run whether or not the load succeeded, so the application is always
        ' re-enabled.
        FORMMDI.SetActiveForm(FORMWorkspace)
        FormOverview.ZoomToFit()
        FORMMDI.SetAppEnabled(True)
        StartUpHeatExchangerLinkingToFathom()
    End Sub
    ''' <summary>
    ''' Runs only while cross-application heat exchanger linking is switched on. Every outcome other
    ''' than a successful connection switches linking off, so the prompt does not come back for this
    ''' model.
    ''' </summary>
    Public Sub StartUpHeatExchangerLinkingToFathom()
        Dim sb As New StringBuilder()

        If SolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking Then
            sb.AppendLine("Heat Exchanger Linking is on. Allow Arrow to connect to Fathom?")
            Dim result = ShowMessage(sb, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then
                'Check for admin
                Dim user As Object = Security.Principal.WindowsIdentity.GetCurrent()
                Dim principal As Object = New Security.Principal.WindowsPrincipal(user)

                Dim isAdmin As Boolean = principal.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)

                If isAdmin = False Then
                    sb.Clear()
                    MsgBox("You need to run Arrow as an administrator to connect to Fathom.")
                    SolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking = False
                    Return
                End If

                ' Any existing host connection is closed first, so HostOpen always starts a fresh
                ' connection.
                AFTAPI.HostClose()

                ' The success branch is empty. Only a failed HostOpen changes state, by turning
                ' linking off.
                If AFTAPI.HostOpen() Then

                Else
                    'Failure
                    sb.Clear()
                    sb.AppendLine("Could not connect to Fathom. Turning off Thermal Linking.")
                    ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking = False
                End If
            Else
                ' Answering No turns linking off as well, not only a failed connection.
                sb.Clear()
                sb.AppendLine("Turning off Thermal Linking.")
                ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking = False
            End If
        End If
    End Sub
    '====================================================================================================================
    'SaveOutputGrid
    'Prints an RENVEVIAGrid1 type object to a file.
    '====================================================================================================================

    Private Sub SaveOutputGrid(ByVal FileNum As Integer,
                               ByVal Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        ' Heading lines are printed first, then every data row, for each block of up to five data
        ' columns. Column 0 is repeated at the left of every block.
        Dim row, row1, col1, col2, ThisWidth, HeadingLineEndPos As Integer
        Dim HeadingString As String
        Dim lastWidth, lastLast, Width1 As Integer()
        Dim HeadingTable As String(,)

        With Grid1
            ReDim Width1(0 To .Cols - 1)
            ReDim lastWidth(0 To .Cols - 1)
            ' Heading slots 1 to 3 hold up to three text lines of each column's row-0 header. Slot
            ' 0 is never filled.
            ReDim HeadingTable(0 To .Cols - 1, 0 To 3)

            ' The heading loop reads slots 1 to HeaderLines of HeadingTable, so this count must
            ' fall within 1 to 3.
            Dim HeaderLines As Integer = Printer_Mod.GetGridNumberHeaderLines(Grid1)

            For col1 = 0 To .Cols - 1

                ' row has not been assigned yet, so it is 0 here and the headings come from the
                ' grid's first row.
                HeadingLineEndPos = .TextMatrix(row, col1).IndexOf(ControlChars.CrLf)
                HeadingString = .TextMatrix(row, col1)

                ' A zero-width column is hidden. Its heading slots are left empty so it prints
                ' only blanks.
                If HeadingLineEndPos = -1 And .ColumnCollection.Item(col1).Width > 0 Then
                    'there are no new line characters in the heading, and the column is visible
                    HeadingTable(col1, 1) = HeadingString.Trim
                    HeadingTable(col1, 2) = ""
                    HeadingTable(col1, 3) = ""
                ElseIf .ColumnCollection.Item(col1).Width > 0 Then
                    'There at least one new line character in each heading
                    HeadingTable(col1, 1) = HeadingString.Substring(0, HeadingLineEndPos).Trim
                    ' The text after the first two-character CR-LF break is trimmed and searched
                    ' again for a second break. Anything after the second break goes into slot 3.
                    HeadingString = CommonStrings.RightX(HeadingString, HeadingLineEndPos + 2).Trim
                    HeadingLineEndPos = HeadingString.IndexOf(ControlChars.CrLf)
                    If HeadingLineEndPos = -1 Then
                        HeadingTable(col1, 2) = HeadingString.Trim
                        HeadingTable(col1, 3) = ""
                    Else
                        HeadingTable(col1, 2) = HeadingString.Substring(0, HeadingLineEndPos).Trim
                        HeadingString = CommonStrings.RightX(HeadingString, HeadingLineEndPos + 2).Trim
                        HeadingTable(col1, 3) = HeadingString.Trim
                    End If
                Else
                    'this column is not visible. Don't print anything for it.
                    HeadingTable(col1, 1) = ""
                    HeadingTable(col1, 2) = ""
                    HeadingTable(col1, 3) = ""
                End If

            Next

            .Row = 0

            ' Column blocks are chosen by moving col1 forward until it reaches the last column.
            ' With 12 columns (0 to 11) the blocks are 1–5, 6–10 and 11. With 7 columns they are
            ' 1–5 and 6.
            lastWidth(0) = 5

            col1 = 0
            ' A grid with only one column makes this condition true at once, so nothing beyond the
            ' headings table is printed.
            Do Until col1 = .Cols - 1

                If Not col1 + 5 > .Cols - 1 Then
                    col2 = col1 + 1
                    col1 += 5
                Else
                    col2 = col1 + 1
                    col1 = .Cols - 1
                End If

                ' Width1 holds running right-edge positions. The slot just before each block is
                ' reset to column 0's widest text plus 1, so every block restarts at the left
                ' margin.
                Width1(col2 - 1) = CInt(FindMaxColumnCharacters(Grid1, 0)) + 1


                For row1 = 1 To HeaderLines
                    FileSystem.Print(FileNum, HeadingTable(0, row1))

                    For col = col2 To col1

                        ' Each column's width is its widest text plus 2, added to the previous
                        ' edge. For example, edges 8 and 14 give column widths 8 and 6.
                        lastWidth(col) = CInt(FindMaxColumnCharacters(Grid1, col)) + 2  'Set column width for the widest row
                        Width1(col) = Width1(col - 1) + lastWidth(col)
                        ' TAB to the edge minus the text length makes each heading end at that
                        ' column's right edge, which right-aligns it.
                        FileSystem.Print(FileNum, "", TAB(CType(Width1(col) - HeadingTable(col, row1).Length, Int16)), HeadingTable(col, row1))

                    Next
                    FileSystem.PrintLine(FileNum, " ")
                Next
                FileSystem.PrintLine(FileNum, " ")

                For row = 1 To .Rows - 1

                    ' Data cells are right-aligned the same way, against the edges worked out
                    ' while the headings were printed for this block.
                    FileSystem.Print(FileNum, TAB(CType(Width1(0) - .TextMatrix(row, 0).Length, Int16)), .TextMatrix(row, 0))

                    For col = col2 To col1
                        FileSystem.Print(FileNum, TAB(CType(Width1(col) - .TextMatrix(row, col).Length, Int16)), .TextMatrix(row, col))
                    Next

                    FileSystem.PrintLine(FileNum, " ")

                Next
                ' A blank line separates one column block from the next.
                FileSystem.PrintLine(FileNum, "")
            Loop

        End With

    End Sub

    ''' <summary>
    ''' Walks the tree depth first and in order. Each node goes on its own line with its column-0
    ''' display text and no indentation, so nesting is not shown in the file.
    ''' </summary>
    Private Sub SaveOutputTree(ByVal FileNum As Integer,
                               ByVal Tree As DevExpress.XtraTreeList.TreeList)

        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        For Each Node In Tree.Nodes
            SaveTreeNode(FileNum, Node)
        Next


    End Sub
    ''' <summary>
    ''' Prints the node before its children, recursing through every level of descendants.
    ''' </summary>
    Private Sub SaveTreeNode(ByVal FileNum As Integer,
                             ByVal Node As DevExpress.XtraTreeList.Nodes.TreeListNode)

        Dim Node1 As DevExpress.XtraTreeList.Nodes.TreeListNode

        FileSystem.PrintLine(FileNum, Node.GetDisplayText(0))

        For Each Node1 In Node.Nodes
            SaveTreeNode(FileNum, Node1)
        Next

    End Sub


    '====================================================================================================================
    'SaveOutputList
    'Prints a list box or AFTListBox type object to a file.
    '====================================================================================================================

    Friend Sub SaveOutputList(ByVal FileNum As Integer,
                              ByVal List1 As RENVEVIAListBox)

        ' Writes one item name per line. The closing Print of an empty string adds no line break.
        With List1

            Dim Row As Long
            For Row = 0 To .RENVEVIAList.Count - 1
                FileSystem.PrintLine(FileNum, .RENVEVIAList(CInt(Row)).Name)
            Next
            FileSystem.Print(FileNum, "")
        End With

    End Sub

    ''' <summary>
    ''' Only string items are written. Any other item type stops in the debugger instead of being
    ''' printed.
    ''' </summary>
    Friend Sub SaveOutputList(ByVal FileNum As Integer,
                              ByVal List1 As System.Windows.Forms.ListBox)

        With List1

            Dim Row As Long
            For Row = 0 To .Items.Count - 1
                If TypeOf List1.Items(Row) Is String Then
                    FileSystem.PrintLine(FileNum, .Items(Row).ToString)
                Else
                    Debugger.Break()
                End If

            Next
            FileSystem.Print(FileNum, "")
        End With

    End Sub

    '====================================================================================================================
    ' FileOK
    ' The convention is that when a file is read the first line is an error code line.  If FileOK is false there
    ' was a file error.  If FileOK is true no errors were detected.
    '====================================================================================================================

    Private Function FileOK(ByVal FileNum As Integer,
                            ByRef FileFromOtherApp As Boolean,
                            ByRef OrigFileAppNum As appNumbers,
                            ByRef OriginalFileVersion As Single,
                            ByRef ErrorFlag As Integer) As Boolean

        ' The function result is set to True first and changed to False on each rejection. Each
        ' rejection also sets ErrorFlag to -1, and in most cases it closes the file number.
        FileOK = True

        ' The out values are reset first, so a rejection still leaves them set to the current
        ' application with version 0.
        FileFromOtherApp = False
        OrigFileAppNum = appNumbers.appNumberCurrent
        OriginalFileVersion = 0.0!


        ' Demo option 1 rejects every file before the file itself is looked at.
        If DemoType = 1 Then
            Cursor.Current = Cursors.Default
            Dim Message = "Cannot open input files with Demo Option 1." & ControlChars.CrLf & ControlChars.CrLf & "Choose 'Change Demo Option' from the Help menu to select a different demo option."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ErrorFlag = -1
            FileOK = False

        Else

            Dim ErrMsg As String
            Dim Caption1 As String
            Dim DialogResult1 As DialogResult

            Caption1 = "Opening File"

            If Not FileExists(ProjectPathName) Then

                Cursor.Current = Cursors.Default
                ErrMsg = "The following file does not exist:" & ControlChars.CrLf & ControlChars.CrLf & ProjectPathName
                ShowMessage(msg:=ErrMsg,
                            ButtonType:=MessageBoxButtons.OK,
                            IconType:=MessageBoxIcon.Information)
                ErrorFlag = -1
                FileOK = False

            ElseIf AFTFiles(FileNum).Lines.Length = 0 Then


                Cursor.Current = Cursors.Default
                ErrMsg = "The following file is empty:" & ControlChars.CrLf & ControlChars.CrLf & ProjectPathName
                ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ErrorFlag = -1
                FileOK = False

            Else

                Caption1 = "Checking " & AppName & " Version"
                Dim VersionString As String = ToUpperAFT(AFTFiles(FileNum).Lines(0).Trim)

                If VersionString.IndexOf("SUPERFILE") >= 0 Then

                    'is probably a superfile
                    Cursor.Current = Cursors.Default
                    ErrMsg = "Input file is a Superfile."
                    ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    FileSystem.FileClose(FileNum)
                    ErrorFlag = -1
                    FileOK = False

                    Exit Function
                End If

                ' ErrorFlag 1 is only a marker for one edition. FileOK still returns True and
                ' checking continues.
                If VersionString.Contains("PULSEPAK EDITION") Then ErrorFlag = 1

                ' A four-character vendor prefix is removed, so the application name is expected
                ' at position 0.
                If VersionString.Contains("AFT ") Then
                    VersionString = VersionString.Substring(4)
                End If

                ' Each branch removes an application name followed by "VERSION" and records which
                ' application wrote the file. A line with none of these names is rejected as not
                ' being an input file.
                If VersionString.Substring(0, 14) = "FATHOM VERSION" Then
                    VersionString = VersionString.Substring(14)
                    OrigFileAppNum = appNumbers.appNumberFathom
                ElseIf VersionString.Substring(0, 15) = "MERCURY VERSION" Then
                    VersionString = VersionString.Substring(15)
                    OrigFileAppNum = appNumbers.appNumberMercury
                ElseIf VersionString.Substring(0, 13) = "ARROW VERSION" Then
                    VersionString = VersionString.Substring(13)
                    OrigFileAppNum = appNumbers.appNumberArrow
                ElseIf VersionString.Substring(0, 13) = "TITAN VERSION" Then
                    VersionString = VersionString.Substring(13)
                    OrigFileAppNum = appNumbers.appNumberTitan
                ElseIf VersionString.Substring(0, 15) = "IMPULSE VERSION" Then
                    VersionString = VersionString.Substring(15)
                    OrigFileAppNum = appNumbers.appNumberImpulse
                ElseIf VersionString.Substring(0, 15) = "XSTREAM VERSION" Then
                    VersionString = VersionString.Substring(15)
                    OrigFileAppNum = appNumbers.appNumberXStream
                ElseIf VersionString.Substring(0, 12) = "PSIM VERSION" Then
                    VersionString = VersionString.Substring(12)
                    OrigFileAppNum = appNumbers.appNumberPSIM
                Else
                    'File does not start with either Fathom, Arrow, Titan, or Impulse. Or else it could be a xstream model or a heatx splitter mix model.
                    Cursor.Current = Cursors.Default
                    ErrMsg = "Input file is not an " & AFTAppName & " input file."
                    ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    FileSystem.FileClose(FileNum)
#Disable Warning IDE0079 ' Remove unnecessary suppression (explicitly specified info message is not a problem)
#Disable Warning BC42016 ' Conversion from 'Decimal' to integer
                    ErrorFlag = -1
#Enable Warning BC42016 ' Conversion from decimal to integer
#Enable Warning IDE0079 ' Remove unnecessary suppression (explicitly specified info message is not a problem)
                    FileOK = False
                    Exit Function
                End If

                ' Val reads the leading number and skips spaces, so a remainder of " 9.0 extra"
                ' gives 9.0.
                Dim FileVersion As Single = CSng(Val(VersionString))
                OriginalFileVersion = CSng(FileVersion)

                ' A file written by a different application skips all the version checks below.
                If OrigFileAppNum = GetAppNumber() Then
                Else
                    FileFromOtherApp = True
                End If

                ' Versions below 1.0, and exactly 1.0, are both refused as too old for this
                ' application's own files.
                If FileVersion < 1.0! And Not FileFromOtherApp Then

                    'if the version in the file is from an older format,
                    'display the error message to the user and do not open the file.

                    FileSystem.FileClose(FileNum)

                    Cursor.Current = Cursors.Default
                    ErrMsg = "Input file format is not consistent with " & AFTAppName & " " & Format(GetAppVersion(), "#.0") & " because the file is from a version of " & AFTAppName & " which is too old. Thus, the model cannot be opened." &
                             ControlChars.CrLf & ControlChars.CrLf & "Please contact Technical Support at support@vendor.example for help with converting this file."

                    ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ErrorFlag = -1
                    FileOK = False


                ElseIf FileVersion = 1.0! And Not FileFromOtherApp Then
                    'file is a future file format, Can't open file because it was 
                    'a special 1.0 release done only for the LNG world seminar project
                    FileSystem.FileClose(FileNum)

                    Cursor.Current = Cursors.Default
                    ErrMsg = "Input file format is not consistent with " & AFTAppName & " " & Format(GetAppVersion(), "#.0") & " because the file is from a version of " & AFTAppName & " which is too old. Thus, the model cannot be opened." &
                             ControlChars.CrLf & ControlChars.CrLf & "Please contact Technical Support at support@vendor.example for help with converting this file."

                    ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ErrorFlag = -1
                    FileOK = False

                ElseIf FileVersion > GetAppVersion() And Not FileFromOtherApp Then

                    'if the version in the file is from a newer format,
                    'display the error message to the user and if the user clicks No
                    'do not open the file

                    Cursor.Current = Cursors.Default
                    ErrMsg = "Input file is from a later version of " & AFTAppName & " than " & Format(GetAppVersion(), "#.0") & ", which you are currently running. Thus the file format may not be consistent with " & AFTAppName & " " & Format(GetAppVersion(), "#.0") & ". Do you want to try to open the file anyway?"
                    DialogResult1 = ShowMessage(msg:=ErrMsg,
                                                ButtonType:=MessageBoxButtons.YesNo,
                                                IconType:=MessageBoxIcon.Warning,
                                                DefaultButton:=MessageBoxDefaultButton.Button2)

                    If DialogResult1 = Windows.Forms.DialogResult.No Then
                        FileSystem.FileClose(FileNum)
#Disable Warning IDE0079 ' Remove unnecessary suppression (explicitly specified info message is not a problem)
#Disable Warning BC42016 ' Conversion from 'Decimal' to integer
                        ErrorFlag = -1
#Enable Warning BC42016 ' Conversion from decimal to integer
#Enable Warning IDE0079 ' Remove unnecessary suppression (explicitly specified info message is not a problem)
                        FileOK = False
                    Else
                        'NOP
                    End If

                Else
                    'NOP
                End If

            End If

        End If

    End Function

    '====================================================================================================================
    'SaveOptimizationPref
    'Writes the optimization preferences to a file.
    '====================================================================================================================

    Friend Sub SaveOptimizationPref(ByVal FileNum As Integer)
        ' Writes one comma-separated line: level, strategy, method, then the two counts, then the
        ' DOT parameter values, then the GA parameter values, with no trailing comma.
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Dim Text As String

        With OptimizationData
            Text =
                CDecimalWrite(ToSTR(.OptimizeLevel)) & "," &
                CDecimalWrite(ToSTR(.GeneralStrategy)) & "," &
                CDecimalWrite(ToSTR(.Method)) & "," &
                CDecimalWrite(ToSTR(.NumDOTCtrlData)) & "," &
                CDecimalWrite(ToSTR(.NumGACtrlData)) & ","
            ' Both parameter arrays are read from index 1 up to their counts, so the counts
            ' written above tell a reader how many values follow.
            For i = 1 To .NumDOTCtrlData
                Text &= CDecimalWrite(ToSTR(.DOTCtrlData(i).ParamVal)) & ","
            Next
            For i = 1 To .NumGACtrlData - 1
                Text &= CDecimalWrite(ToSTR(.GACtrlData(i).ParamVal)) & ","
            Next
            ' The last GA value is written apart from the loop so that no comma follows it. If
            ' NumGACtrlData is 2, the line ends "GA1,GA2".
            Text &= CDecimalWrite(ToSTR(.GACtrlData(.NumGACtrlData).ParamVal))

            FileSystem.PrintLine(FileNum, Text)
        End With

    End Sub

#End Region


End Module
