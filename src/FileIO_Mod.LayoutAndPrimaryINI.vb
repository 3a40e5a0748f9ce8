' Reads and rewrites sections of the program's INI settings file: the window layout, the tab
' visual style and the main-window preferences, and it can delete a whole section. The readers
' open INI_FileName, let LoadHeadingData find the section header, then pull values by key through
' GetInputLine and apply them straight to FORMMDI, FORMMenus or the primary forms. The writers
' copy the INI line by line into a temporary file up to the section header and write fresh section
' contents. They then skip the old section's lines up to the next header, copy the rest, copy the
' temporary file over the INI and delete it. Option Compare Text makes string tests such as the
' header matches case-insensitive, so "[layout]" matches "[Layout]".
Option Compare Text
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports ShapeFile_Mod
Imports ImageComment_FileIO
Imports System.Windows.Forms
Imports System.IO
Imports C1.C1Excel
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports DSWE_FilePaths
Imports TemplatePathUtils
Imports SA_TSD_FileUtils
Imports LFM_FileIO
Imports C1.C1Report
Imports System.Text

Imports System.Text.Json
Imports DevExpress.XtraCharts.Demos
Imports DevExpress.Internal
Imports DevExpress.XtraSpreadsheet.Commands.Internal
Imports DevExpress.DataProcessing.InMemoryDataProcessor
Imports DevExpress.CodeParser
Imports System.Security.Cryptography
Imports DevExpress.XtraCharts
Imports DevExpress.Office.Internal
Imports DevExpress.XtraEditors.Container

Partial Module FileIO_Mod

#Region "INI File Reading SubsUDTs"

    ''' <summary>
    ''' Fills six K-correction and ATKF fields of LocalUDT from keyed INI lines. It opens no file
    ''' itself; each value comes from a GetInputLine call by key name, and a key that returns
    ''' LineTerm of zero leaves that field at whatever the caller passed in.
    ''' </summary>
    Private Sub ReadSystemDataPrefFromFile(ByRef LocalUDT As ComponentData.SystemProperties, ByRef ErrLocation As String)
        Dim LineTerm As Integer
        Dim InputLine As String
        Dim LoadDefaults As Integer
        Dim SectionRead As Boolean
        Dim SectionCheck As Integer = 0
        ' ErrLocation is cleared on entry, so any text it holds afterwards was set by the
        ' GetInputLine calls.
        LineTerm = 0 : ErrLocation = ""

        SectionRead = False : LoadDefaults = 0

        Call GetInputLine("KCorrectForNonnewtonian", LineTerm, InputLine, ErrLocation)
        ' SectionCheck stays 0, so this Boolean-And-Integer test is always False under Option
        ' Strict Off and never ends the read. Here and in the same test below, only LineTerm > 0
        ' decides whether a field is assigned.
        If LineTerm = 0 And SectionCheck Then Exit Sub
        If LineTerm > 0 Then
            LocalUDT.KCorrectForNonnewtonian = CInteger(InputLine, False)
        End If

        Call GetInputLine("KCorrectForNonnewtonianMethod", LineTerm, InputLine, ErrLocation)
        If LineTerm = 0 And SectionCheck Then Exit Sub
        If LineTerm > 0 Then
            LocalUDT.KCorrectForNonnewtonianMethod = CInteger(InputLine, False)
        End If

        Call GetInputLine("KCorrectForNonnewtonianApplied", LineTerm, InputLine, ErrLocation)
        If LineTerm = 0 And SectionCheck Then Exit Sub
        If LineTerm > 0 Then
            LocalUDT.KCorrectForNonnewtonianApplied = CBoolean(InputLine)
        End If

        Call GetInputLine("KCorrectForNonnewtonianJctsUsed", LineTerm, InputLine, ErrLocation)
        If LineTerm = 0 And SectionCheck Then Exit Sub
        If LineTerm > 0 Then
            LocalUDT.KCorrectForNonnewtonianJctsUsed = CInteger(InputLine, False)
        End If

        Call GetInputLine("UseATKFInTurbulent", LineTerm, InputLine, ErrLocation)
        If LineTerm = 0 And SectionCheck Then Exit Sub
        If LineTerm > 0 Then
            LocalUDT.UseATKFInTurbulent = CBoolean(InputLine)
        End If

        Call GetInputLine("ATKFMethod", LineTerm, InputLine, ErrLocation)
        If LineTerm = 0 And SectionCheck Then Exit Sub
        If LineTerm > 0 Then
            LocalUDT.ATKFMethod = CInteger(InputLine, False)
        End If

    End Sub

    '
    '********************************************************************************************
    '*** READ Layout from INI File
    '********************************************************************************************
    '
    '06/29/12 Cleaned up code

    Friend Sub Read_INI_Layout()
        Dim ErrLocation As String = ""
        Dim LineTerm As Integer
        Dim SectionRead As Integer
        Dim InputLine As String
        Dim SectionCheck As Integer = 0
        Dim SepType As Integer = 0

        LineTerm = 0
        ' LayoutRead becomes True only once a primary-window layout key is found, so it stays
        ' False when the file holds only the MDI line or no layout at all.
        LayoutRead = False

        Dim f = FreeFile()
        FileOpen(f, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Dim CurrentForm As Form = Nothing
        ' A SectionRead of zero is treated as [Layout] being absent; the file is closed and every
        ' form keeps its current bounds.
        LoadHeadingData(f, "[Layout]", SectionRead, False, False)

        If SectionRead = 0 Then
            FileClose(f)
        Else
            ' i selects the key: 0 is the MDI frame, and 1 to 5 are WS, MD, OP, GR and VR, the
            ' same Index numbering Write_INI_Layout passes to GetPrimaryForm.
            For i = 0 To 5
                Select Case i
                    Case 0
                        GetInputLine("MDI LAYOUT", LineTerm, InputLine, ErrLocation)
                    Case 1
                        GetInputLine("WS LAYOUT", LineTerm, InputLine, ErrLocation)
                    Case 5
                        GetInputLine("VR LAYOUT", LineTerm, InputLine, ErrLocation)
                    Case 2
                        GetInputLine("MD LAYOUT", LineTerm, InputLine, ErrLocation)
                    Case 3
                        GetInputLine("OP LAYOUT", LineTerm, InputLine, ErrLocation)
                    Case 4
                        GetInputLine("GR LAYOUT", LineTerm, InputLine, ErrLocation)
                End Select

                If LineTerm = 0 And SectionCheck Then
                    Exit Sub
                ElseIf LineTerm > 0 Then
                    If i = 0 Then
                        With FORMMDI
                            Dim j As Integer = 1
                            Dim temp As Integer
                            Dim ErrorCode As Integer
                            Dim Temp_Single As Single
                            ' j starts at 1 and is handed to each Get...Data call in turn as the
                            ' read position, so the fields are taken in written order: state,
                            ' left, top, width and height. For "0,120,80,9000,6000" the state is 0
                            ' (Normal) and all four sizes follow; a state of 2 (Maximized) skips
                            ' the rest and keeps the current bounds.
                            GetIntegerData(InputLine, j, SepType, temp, ErrorCode)
                            ' Each value is applied only when its ErrorCode is 0, so a bad field
                            ' leaves that one property unchanged while the later fields are still
                            ' tried.
                            If ErrorCode = 0 Then .WindowState = temp
                            If .WindowState = FormWindowState.Normal Then
                                ' The MDI frame's bounds are applied as stored, without twips
                                ' conversion, matching Write_INI_Layout, which writes the frame's
                                ' values directly.
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Left = Temp_Single
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Top = Temp_Single
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Width = Temp_Single
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Height = Temp_Single
                            End If
                        End With
                    Else
                        LayoutRead = True
                        ' GetPrimaryForm maps i to the primary window to position; CurrentForm is
                        ' reused for each pass and cleared after the loop.
                        PrimaryWindowTools.GetPrimaryForm(i, CurrentForm)
                        Dim j As Integer = 1
                        Dim temp As Integer
                        Dim ErrorCode As Integer
                        Dim Temp_Single As Single
                        With CurrentForm
                            GetIntegerData(InputLine, j, SepType, temp, ErrorCode)
                            If ErrorCode = 0 Then .WindowState = temp
                            If .WindowState = FormWindowState.Normal Then
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                ' Primary windows are stored in twips, so each coordinate is
                                ' converted back to pixels on its own axis, X for left and width
                                ' and Y for top and height.
                                If ErrorCode = 0 Then .Left = ConvertTwipsToPixelsX(Temp_Single)
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Top = ConvertTwipsToPixelsY(Temp_Single)
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Width = ConvertTwipsToPixelsX(Temp_Single)
                                GetSingleData(InputLine, j, SepType, Temp_Single, ErrorCode)
                                If ErrorCode = 0 Then .Height = ConvertTwipsToPixelsY(Temp_Single)
                            End If
                        End With

                    End If
                End If
            Next
            CurrentForm = Nothing

            FileClose(f)

        End If

    End Sub
    '
    '********************************************************************************************
    '*** READ Visual Styles from INI File
    '********************************************************************************************
    '
    Friend Sub Read_INI_VisualStyle()
        Dim ErrLocation As String
        Dim f As Integer
        Dim SectionRead As Integer
        Dim FileOpened As Boolean = False

        ' Any exception while opening the file or looking for [Tab Style Preferences] is
        ' swallowed. SectionRead then stays 0, which sends control to the defaults branch, and
        ' FileOpened records whether f was opened.
        Try
            ErrLocation = "Opening " & INI_FileName
            f = FreeFile()
            FileOpen(f, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            FileOpened = True
            LoadHeadingData(f, "[Tab Style Preferences]", SectionRead, False, False)

        Catch ex As Exception

        End Try

        Try


            If SectionRead > 0 Then
                Dim LineTerm As Integer = 0
                FORMMenus.ReadMDIStyle(LineTerm, ErrLocation)
                ' Falls back to defaults only when ErrLocation is non-empty and LineTerm is
                ' non-zero; the Integer LineTerm acts as a Boolean here under Option Strict Off.
                If Not String.IsNullOrEmpty(ErrLocation) And LineTerm Then GoTo GetDefaults
                ' Styles are applied only after ReadMDIStyle has not triggered the fallback.
                FORMMenus.SetStyles()
                FileClose(f)
            Else
GetDefaults:
                ' The error message appears only when the file was opened and not read to its end;
                ' a file that never opened goes to the defaults without a message.
                If FileOpened AndAlso Not EOF(f) Then
                    Dim ErrMsg As String
                    ErrMsg = "Error reading " & INI_FileName & " Visual Preferences. "
                    ErrMsg = ErrMsg + AppName + " default preferences were used."
                    If Not String.IsNullOrEmpty(ErrLocation) Then ErrMsg = ErrMsg & vbCrLf & ErrLocation
                    Call ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    FileClose(f)
                End If

                ' The defaults are applied and then saved back through Write_INI_VisualStyle.
                FORMMenus.SetMDIStyleDefaults()
                FileClose(f)
                Call Write_INI_VisualStyle()

            End If

        Catch ex As Exception

        End Try

    End Sub
    '
    '********************************************************************************************
    '*** READ Primary Form from INI File
    '********************************************************************************************
    '
    Friend Sub Read_INI_Primary()
        Dim ErrLocation As String = ""
        Dim LineTerm As Integer = 0
        Dim SectionRead As Integer
        Dim InputLine As String
        Dim SectionCheck As Integer = 0
        Dim STemp As String = ""

        LineTerm = 0

        Dim Temp As Integer = 0
        Dim i As Integer = 0

        Dim f = FreeFile()
        FileOpen(f, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ' Uses the same section lookup as Read_INI_Layout; an absent [Primary] leaves every
        ' FORMMDI preference and the save-positions menu item unchanged.
        LoadHeadingData(f, "[Primary]", SectionRead, False, False)

        If SectionRead = 0 Then
            FileClose(f)
            Exit Sub
        End If

        With FORMMDI

            ' Keys are requested in the order Write_INI_Primary writes them, and any key not found
            ' keeps the current FORMMDI value.
            GetInputLine("ShowJctTooltips", LineTerm, InputLine, ErrLocation)
            If LineTerm = 0 And SectionCheck Then Exit Sub
            If LineTerm > 0 Then
                .ShowTooltipsOnJunctions = CBoolean(InputLine)
            End If

            GetInputLine("ShowToolbarTooltips", LineTerm, InputLine, ErrLocation)
            If LineTerm = 0 And SectionCheck Then Exit Sub
            If LineTerm > 0 Then
                .ShowTooltipsOnToolbars = CBoolean(InputLine)
            End If

            GetInputLine("ShowToolboxTooltips", LineTerm, InputLine, ErrLocation)
            If LineTerm = 0 And SectionCheck Then Exit Sub
            If LineTerm > 0 Then
                .ShowTooltipsOnToolbox = CBoolean(InputLine)
            End If

            GetInputLine("ToolbarsTextStyle", LineTerm, InputLine, ErrLocation)
            If LineTerm = 0 And SectionCheck Then Exit Sub
            If LineTerm > 0 Then
                .ToolbarsTextStyle = CInteger(InputLine, False)
            End If

            GetInputLine("DockableMainMenu", LineTerm, InputLine, ErrLocation)
            If LineTerm = 0 And SectionCheck Then Exit Sub
            If LineTerm > 0 Then
                .DockableMainMenu = CBoolean(InputLine)
            End If

        End With

        Dim CheckPrint As Integer = 0
        ' The five PRINT keys are requested in the writer's order: WS, MD, OP, GR, then VR.
        For n = 1 To 5
            Select Case n
                Case 1
                    GetInputLine("WS PRINT", LineTerm, InputLine, ErrLocation)
                Case 5
                    GetInputLine("VR PRINT", LineTerm, InputLine, ErrLocation)
                Case 2
                    GetInputLine("MD PRINT", LineTerm, InputLine, ErrLocation)
                Case 3
                    GetInputLine("OP PRINT", LineTerm, InputLine, ErrLocation)
                Case 4
                    GetInputLine("GR PRINT", LineTerm, InputLine, ErrLocation)
            End Select

            If LineTerm = 0 And SectionCheck Then
                Exit Sub
            End If

        Next

        Dim CurrentForm As Form = Nothing

        GetInputLine("PrimarySave", LineTerm, InputLine, ErrLocation)
        If LineTerm = 0 And SectionCheck Then
            Exit Sub
        ElseIf LineTerm > 0 Then 'save window positions on exit
            ' ToUpperAFT makes the test case-insensitive: "True" or "true" checks the menu item,
            ' and any other text, including an empty value, unchecks it.
            If ToUpperAFT(InputLine) = "TRUE" Then
                FORMMenus.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Checked = True
            Else
                FORMMenus.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Checked = False
            End If
        End If

        FileClose(f)

    End Sub
#End Region

#Region "INI File Writing SubsUDTs"

    ''' <summary>
    ''' Rewrites only the [Layout] section and keeps the rest of the INI by streaming it through a
    ''' temporary file, which then replaces INI_FileName before BackupFile is called.
    ''' </summary>
    Friend Sub Write_INI_Layout()
        ' updates the [Layout] section of the INI file _
        'windows layout will be saved as twips so that the _
        'program will always open the windows in the same sizes _
        'even if the resolution at startup is different


        Dim f As StreamWriter
        Dim Index As Integer
        Dim CurrentForm As Form
        Dim TargetFile As String
        Dim STemp As String

        TargetFile = (GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile))
        ' Both the writer and the reader use Encoding.Default, so the copied lines are written in
        ' the same encoding they are read with.
        f = New StreamWriter(TargetFile, False, System.Text.Encoding.Default)

        'open INI file for reading
        Dim q As New StreamReader(INI_FileName, System.Text.Encoding.Default)

        'step to [Layout] section
        STemp = ""
        ' Copies every line, trimmed, up to and including the [Layout] header; under Option
        ' Compare Text a header in any letter case stops the loop.
        Do Until (STemp = "[Layout]") Or q.EndOfStream
            STemp = q.ReadLine()
            STemp = STemp.Trim()

            f.WriteLine(STemp)
        Loop

        ' When the header is missing or the file is empty, a new section is appended at the end.
        ' If the header is the file's last line, STemp holds it and no second header is written.
        If q.EndOfStream AndAlso STemp <> "[Layout]" Then
            'Reached end of file before [Layout] section
            f.WriteLine("[Layout]")
        End If

        ' The MDI frame is written as state, left, top, width and height with no twips conversion,
        ' and Read_INI_Layout reads it back the same way.
        f.WriteLine("MDI LAYOUT=" + ToSTR(CInt(FORMMDI.WindowState)) + "," + ToSTR(CInt(FORMMDI.Left)) + "," + ToSTR(FORMMDI.Top) + "," + ToSTR(FORMMDI.Width) + "," + ToSTR((FORMMDI.Height)))

        'code must be copied and changed for each new window type
        For Index = 1 To 5
            ' Index 1 to 5 gives WS, MD, OP, GR and VR; each key is written on one line and its
            ' values on the next.
            Select Case Index
                Case 1
                    f.WriteLine("WS LAYOUT=")
                Case 5
                    f.WriteLine("VR LAYOUT=")
                Case 2
                    f.WriteLine("MD LAYOUT=")
                Case 3
                    f.WriteLine("OP LAYOUT=")
                Case 4
                    f.WriteLine("GR LAYOUT=")
            End Select

            Call GetPrimaryForm(Index, CurrentForm)

            With CurrentForm
                ' Each primary window is written as its state plus its bounds converted from
                ' pixels to twips on the matching axis.
                f.WriteLine(ToSTR(CInt(.WindowState)) + "," + ToSTR(ConvertPixelsToTwipsX(CInt(.Left))) + "," + ToSTR(ConvertPixelsToTwipsY(CInt(.Top))) + "," + ToSTR(ConvertPixelsToTwipsX(CInt(.Width))) + "," + ToSTR(ConvertPixelsToTwipsY(CInt(.Height))))
            End With

        Next Index
        CurrentForm = Nothing

        'copy rest of the INI file here
        f.WriteLine()
        STemp = ""
        ' Discards the old section by reading until a line begins with "["; these lines are not
        ' trimmed, so an indented header still counts as part of the old section.
        Do Until ((Not String.IsNullOrEmpty(STemp) AndAlso STemp.Substring(0, 1) = "[")) Or q.EndOfStream
            STemp = q.ReadLine()
        Loop

        ' The next header and everything after it are copied only when such a header was found; if
        ' the old section ran to the end of the file, nothing more is written. When [Layout] was
        ' appended, q is already at its end and this step is skipped.
        If (Not String.IsNullOrEmpty(STemp)) AndAlso STemp.Substring(0, 1) = "[" Then
            'the last [ ] block wasn't the [Layout] block
            f.WriteLine(STemp)

            STemp = ""
            Do Until q.EndOfStream
                STemp = q.ReadLine()
                STemp = STemp.Trim()
                f.WriteLine(STemp)
            Loop
        End If

        'close output and input files
        f.Close()
        q.Close()

        'rename output file to INI_FileName
        FileCopy(TargetFile, INI_FileName)
        Kill(TargetFile)

        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub
    '
    '********************************************************************************************
    '*** UPDATES the [ Primary ] section of the INI file
    '********************************************************************************************
    '
    Friend Sub Write_INI_Primary()
        Dim TargetFile As String
        Dim STemp As String

        ' Follows the same copy, replace and skip pattern as Write_INI_Layout, applied to the
        ' [Primary] section.
        TargetFile = (GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile))
        Dim f As New StreamWriter(TargetFile, False, System.Text.Encoding.Default)

        'open INI file for reading
        Dim q As New StreamReader(INI_FileName, System.Text.Encoding.Default)

        'step to [Primary] section
        STemp = ""
        Do Until ((STemp = "[Primary]")) Or q.EndOfStream
            STemp = q.ReadLine()
            STemp = STemp.Trim()
            f.WriteLine(STemp)
        Loop

        If q.EndOfStream AndAlso STemp <> "[Primary]" Then
            'Reached end of file before [Primary] section
            f.WriteLine("[Primary]")
        End If

        'put the data here
        With FORMMDI
            ' Each preference is written as the key, "= ", and its ToSTR text, in the order
            ' Read_INI_Primary requests them.
            f.WriteLine("ShowJctTooltips= " + ToSTR(.ShowTooltipsOnJunctions))
            f.WriteLine("ShowToolbarTooltips= " + ToSTR(.ShowTooltipsOnToolbars))
            f.WriteLine("ShowToolboxTooltips= " + ToSTR(.ShowTooltipsOnToolbox))
            f.WriteLine("ToolbarsTextStyle= " + ToSTR(.ToolbarsTextStyle))
            f.WriteLine("DockableMainMenu= " + ToSTR(.DockableMainMenu))
        End With
        'code must be copied and changed for each new window type
        Dim CheckPrint As Integer
        ' The PRINT keys are written with empty values, in the order Read_INI_Primary requests
        ' them.
        For CheckPrint = 1 To 5
            Select Case CheckPrint
                Case 1
                    f.WriteLine("WS PRINT=")
                Case 5
                    f.WriteLine("VR PRINT=")
                Case 2
                    f.WriteLine("MD PRINT=")
                Case 3
                    f.WriteLine("OP PRINT=")
                Case 4
                    f.WriteLine("GR PRINT=")
            End Select
        Next

        Dim CurrentForm As Form = Nothing

        ' Written as the literal True or False, which Read_INI_Primary compares against "TRUE"
        ' case-insensitively.
        If (FORMMenus.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Checked) Then
            f.WriteLine("PrimarySave=True")
        Else
            f.WriteLine("PrimarySave=False")
        End If

        f.WriteLine()
        STemp = ""
        ' Skips the old [Primary] lines up to the next line starting with "["; the end-of-file
        ' cases behave as in Write_INI_Layout.
        Do Until ((Not String.IsNullOrEmpty(STemp) AndAlso STemp.Substring(0, 1) = "[")) Or q.EndOfStream
            STemp = q.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(STemp)) AndAlso STemp.Substring(0, 1) = "[" Then
            'the last [ ] block wasn't the [Primary] block
            f.WriteLine(STemp)
            STemp = ""
            Do Until q.EndOfStream
                STemp = q.ReadLine()
                STemp = STemp.Trim()
                f.WriteLine(STemp)
            Loop
        End If

        'close output and input files
        f.Close()
        q.Close()

        ' change visible toolbars
        Call PrimaryWindowTools.ChangeVisibleToolbars()

        'rename output file to INI_FileName
        FileCopy(TargetFile, INI_FileName)
        Kill(TargetFile)

        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

#End Region

#Region "General File Section SubsUDTs and Functions"
    ''' <summary>
    ''' deletes the specified section from the INI file
    ''' works for ALL windows
    ''' </summary>
    '01-22-14 REVIEW/CLEAN UP

    '
    Friend Sub Delete_INI_Section(ByRef SectionName As String)

        ' SectionName is ByRef, so the caller's variable is left trimmed and bracketed: "Layout"
        ' becomes "[Layout]", while "[Layout]" stays as it is.
        SectionName = SectionName.Trim()
        If SectionName.Substring(0, 1) <> "[" Then
            SectionName = "[" & SectionName & "]"
        End If

        Dim input_file As Integer
        Dim inputline As String
        Dim output_file As Integer
        Dim STemp As String
        Dim TempFile As String

        'load the temp file
        TempFile = (GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile))
        ' Uses legacy VB file numbers from FreeFile; the output file is opened before the next
        ' FreeFile call, so the two handles differ.
        output_file = FreeFile()
        FileOpen(output_file, TempFile, OpenMode.Output)

        'open specified file for reading
        input_file = FreeFile()
        FileOpen(input_file, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        'step to [Section Name] section
        inputline = ""
        ' Copies trimmed lines that come before the target header and leaves out the header
        ' itself. If the section is absent, the whole file is copied and the loops below find EOF
        ' at once.
        Do Until (inputline = SectionName) Or EOF(input_file)
            inputline = LineInput(input_file)
            inputline = inputline.Trim()
            If inputline <> SectionName Then
                PrintLine(output_file, inputline)
            End If
        Loop

        'Skip til the next section
        inputline = ""
        ' Drops the section's body up to the next line that starts with "[".
        Do Until ((Not String.IsNullOrEmpty(inputline) AndAlso inputline.Substring(0, 1) = "[")) Or EOF(input_file)
            inputline = LineInput(input_file)
        Loop

        ' When lines remain, the header that ended the skip and every line after it are copied,
        ' trimmed.
        If Not EOF(input_file) Then
            PrintLine(output_file, inputline)
            inputline = ""
            Do Until EOF(input_file)
                inputline = LineInput(input_file)
                inputline = inputline.Trim()
                PrintLine(output_file, inputline)
            Loop
        End If
        FileClose(output_file)
        FileClose(input_file)

        ' The temporary file replaces the INI and is then deleted.
        FileCopy(TempFile, INI_FileName)
        Kill(TempFile)

        Exit Sub

IN_ERR:
        FileClose(input_file)
        If (Err().Number = 53) Then
            FileOpen(input_file, INI_FileName, OpenMode.Output)
            FileClose(input_file)
            Resume
        End If
PROC_READ:
        FileClose(output_file)
        FileClose(input_file)
        If (FileExists(TempFile)) Then
            Kill(TempFile)
        End If

        Exit Sub

    End Sub

#End Region

End Module
