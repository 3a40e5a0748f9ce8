' Reads the workspace drawing preferences from labeled input lines into the shared WorkspacePref
' record, pushes the grid, snap, view and draw-mode settings to the diagram workspace as it goes,
' and writes selected settings back to the INI file. WorkspacePrefRead asks GetInputLine for each
' label in a fixed order and converts the text with CInteger, CBoolean, CSingle or
' ColorTranslator.FromOle, so colors are held as OLE color integers. The INI writers either
' rebuild the whole file through a temporary copy or set single keys with
' WritePrivateProfileString. Option Compare Text makes string comparisons here, such as the
' section-header checks, case-insensitive.
Option Compare Text

Imports System.Runtime.CompilerServices

Partial Module FileIO_Mod
    ''' <summary>
    ''' Each entry is read in turn, and a positive InputID means its value is applied; otherwise the
    ''' current WorkspacePref value stays. The test (InputID = 0) And AllRequired is a bitwise And
    ''' of True (-1) with the Integer, so any nonzero AllRequired ends the read at the first zero
    ''' InputID. For example, AllRequired = 2 gives -1 And 2 = 2, which is true.
    ''' </summary>
    Public Sub WorkspacePrefRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)

        Dim InputString, LabelString As String ' Dim the input string from the file
        Dim InputID, NumRead As Integer
        Dim NumArray(4) As Single
        Dim GridOff As Boolean
        Dim ArrayErrID As Integer
        InputID = 0
        ' Cleared first so that a value left by the caller is not read as an error from this pass.
        ErrLocation = ""


        LabelString = "JunctionLabelColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.JctLabelColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "PipeLabelColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.PipeLabelColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "PipeColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.PipeColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "SelectColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.SelectColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))


        LabelString = "WorkspaceColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.WorkspaceBaseColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))
        ' These lines run even when WorkspaceColor was not read, so the five derived colors start
        ' from whatever base color is current; each one is then replaced only if its own entry is
        ' read below.
        WorkspacePref.WorkspaceChildColor = WorkspacePref.WorkspaceBaseColor
        WorkspacePref.WorkspaceGrandChildColor = WorkspacePref.WorkspaceBaseColor
        WorkspacePref.WorkspaceGen3Color = WorkspacePref.WorkspaceBaseColor
        WorkspacePref.WorkspaceGen4Color = WorkspacePref.WorkspaceBaseColor
        WorkspacePref.WorkspaceOptimizedColor = WorkspacePref.WorkspaceBaseColor

        LabelString = "WorkspaceChildColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.WorkspaceChildColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "WorkspaceGrandChildColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.WorkspaceGrandChildColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "WorkspaceGen3Color"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.WorkspaceGen3Color = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "WorkspaceGen4Color"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.WorkspaceGen4Color = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "WorkspaceOptimizedColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.WorkspaceOptimizedColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "WorkspaceGridColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.GridColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "UndefinedColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.UndefinedColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "ClosedJctColor"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        ' Like the other entries, a missing ClosedJctColor ends the read only when AllRequired
        ' is nonzero.
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.ClosedJctColor = System.Drawing.ColorTranslator.FromOle(CInteger(InputString, False))

        LabelString = "PerformanceMode"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.PerformanceMode = CBoolean(InputString)

        LabelString = "GridSize"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.GridSizeIndex = CInteger(InputString, False)

        LabelString = "GridShow"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.ShowGrid = CBoolean(InputString)

        ' GridOff records that GridShow was not read. Its InputID must be checked here, before the
        ' next GetInputLine call overwrites it.
        GridOff = False
        If InputID = 0 Then GridOff = True
        LabelString = "GridLineStyle"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.GridLineStyle = CInteger(InputString, False)

        ' When GridShow is absent, the sign of GridLineStyle decides visibility. For example, a
        ' style of -1 turns the grid off and resets the style to 0, while 2 turns it on. When
        ' GridShow is present, a negative style is only clamped to 0.
        If GridOff = True Then
            If WorkspacePref.GridLineStyle >= 0 Then
                WorkspacePref.ShowGrid = True
            Else
                WorkspacePref.ShowGrid = False
                WorkspacePref.GridLineStyle = 0
            End If
        Else
            If WorkspacePref.GridLineStyle < 0 Then WorkspacePref.GridLineStyle = 0
        End If


        LabelString = "GridOn"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then SetSnapToState(CInteger(InputString, False))
        ' A grid size index below 1 is replaced by 2, and snapping is turned off to match.
        If WorkspacePref.GridSizeIndex < 1 Then
            WorkspacePref.GridSizeIndex = 2
            WorkspacePref.SnapToGrid = 0
            SetSnapToState(WorkspacePref.SnapToGrid)
        End If
        SetShowGrid(WorkspacePref.ShowGrid, True)

        ' The view is updated here, in the middle of the read, so only the settings applied so far
        ' reach this call. An early exit above this point skips the update entirely.
        UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS, Nothing, True)

        LabelString = "Pipe Thickness"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.PipeLineThickness = CInteger(InputString, False)

        LabelString = "Vary Thickness"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.VaryThickness = CInteger(InputString, False)

        LabelString = "Thickness Parameters"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then
            ' NumArray is dimensioned 0 to 4. GetSingleArray is asked for four values starting at
            ' index 1, so slot 0 is not used.
            NumRead = 4
            ' Set before the array read so that the early exit on ArrayErrID > 0 leaves this label
            ' in ErrLocation.
            ErrLocation = "Thickness Parameters"
            GetSingleArray(InputString, 1, NumRead, NumArray, ArrayErrID, ErrLocation)
            If ArrayErrID > 0 Then Exit Sub

            WorkspacePref.DiaThickValues(1, 1) = NumArray(1)
            WorkspacePref.DiaThickValues(1, 2) = NumArray(2)
            WorkspacePref.DiaThickValues(2, 1) = NumArray(3)
            WorkspacePref.DiaThickValues(2, 2) = NumArray(4)

            ' VaryThickness mode 2 is dropped to 0 when the second value pair does not increase.
            ' For example, values 1, 5, 10, 10 give 10 - 10 = 0. The ! suffix makes 0 a Single
            ' literal.
            If (WorkspacePref.DiaThickValues(2, 2) - WorkspacePref.DiaThickValues(2, 1) <= 0!) And (WorkspacePref.VaryThickness = 2) Then
                WorkspacePref.VaryThickness = 0
            End If
        End If

        LabelString = "Thick Units"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.DiaThickUnits = InputString

        LabelString = "Closed Pipe Style"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.ClosedPipeStyle = CInteger(InputString, False)

        LabelString = "Junction Size"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.JunctionIconSize = CInteger(InputString, False)

        ' The four font entries have neither the AllRequired exit nor the InputID test, so the
        ' font is rebuilt from whatever InputString holds after each call.
        Dim FontName As String
        LabelString = "Workspace Font Name"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        FontName = InputString

        LabelString = "Workspace Font Size"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        WorkspacePref.WkspFont = New System.Drawing.Font(FontName, CSingle(InputString, True, False))

        LabelString = "Workspace Font Bold"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        ' A zero value clears the Bold bit and any other value sets it, while the other style bits
        ' are kept. For example, Bold|Italic with an input of 0 becomes Italic. The Italic line
        ' below works the same way.
        WorkspacePref.WkspFont = New System.Drawing.Font(WorkspacePref.WkspFont, If(CInteger(InputString, False) = 0, WorkspacePref.WkspFont.Style And Not FontStyle.Bold, WorkspacePref.WkspFont.Style Or FontStyle.Bold))

        LabelString = "Workspace Font Italic"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        WorkspacePref.WkspFont = New System.Drawing.Font(WorkspacePref.WkspFont, If(CInteger(InputString, False) = 0, WorkspacePref.WkspFont.Style And Not FontStyle.Italic, WorkspacePref.WkspFont.Style Or FontStyle.Italic))

        LabelString = "Reverse CTRL"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.ReverseCTRL = CInteger(InputString, False)

        LabelString = "Use Shift For Labels"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.UseShiftForLabelDrags = CInteger(InputString, False)

        LabelString = "ShowNameNumber"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.ShowNameNum = CInteger(InputString, False)

        LabelString = "JunctionLableLocation"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.JctLabelLoc = CInteger(InputString, False)

        LabelString = "JunctionIconStyle"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.JctIconStyle = CInteger(InputString, False)

        LabelString = "AutoIncPipe"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.AutoIncPipeLabel = CInteger(InputString, False)

        LabelString = "AutoIncJct"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.AutoIncJctLabel = CInteger(InputString, False)

        LabelString = "PipeArrow"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        ' A missing entry gives 150. After clamping, the only values kept are 0 and 125 through
        ' 500, and every other value becomes 150. For example, 100 becomes 150, 0 stays 0, and 600
        ' becomes 150.
        If InputID > 0 Then WorkspacePref.ArrowsOnPipes = CInteger(InputString, False) Else WorkspacePref.ArrowsOnPipes = 150
        If WorkspacePref.ArrowsOnPipes < 0 Then
            WorkspacePref.ArrowsOnPipes = 150
        ElseIf WorkspacePref.ArrowsOnPipes > 0 And WorkspacePref.ArrowsOnPipes < 125 Then
            WorkspacePref.ArrowsOnPipes = 150
        ElseIf WorkspacePref.ArrowsOnPipes > 500 Then
            WorkspacePref.ArrowsOnPipes = 150
        End If

        LabelString = "ReverseSelectBehavior"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.ReverseSelectBehavior = CInteger(InputString, False)

        LabelString = "Popup"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.Popup = CBoolean(InputString)

        LabelString = "AutoAdjust"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.AutoAdjust = CBoolean(InputString)


        LabelString = "BackgroundPictureScaling"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.BackgroundPictureScaling = CSingle(InputString, True, False)
        ' A scale of zero or below is replaced by 1, including a stored value that no entry
        ' overwrote.
        If WorkspacePref.BackgroundPictureScaling <= 0 Then WorkspacePref.BackgroundPictureScaling = 1

        LabelString = "OrthogonalGridOnly"
        GetInputLine(LabelString, InputID, InputString, ErrLocation)
        If (InputID = 0) And AllRequired Then Exit Sub

        If InputID > 0 Then WorkspacePref.PipeDrawMode = CInteger(InputString, False)
        ' The draw mode is applied whether or not the entry was read. Any mode other than
        ' Isometric or Orthogonal turns the orthogonal state off.
        If WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Isometric Then
            SetIsometricState(True, True)
        ElseIf WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Orthogonal Then
            SetOrthogonalState(True, True)
        Else
            SetOrthogonalState(False, True)
        End If

        ' Not acts bitwise on the Integer, so this is false only when AllRequired is -1. For
        ' example, 1 gives Not 1 = -2, which is true, so ErrLocation is cleared.
        If Not AllRequired Then
            ErrLocation = ""
        End If
    End Sub
#Region "INI File Writes"
    ''' <summary>
    ''' The JIT does not inline or optimize this method.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Sub Write_INI_Database()
        Dim INIInputStr, INIOutputStr, TemporaryFileName As String ' Dim the input string from the file
        Dim OutStream As System.IO.StreamWriter
        Dim InStream As System.IO.StreamReader
        TemporaryFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        ' The output goes to a temporary file. The INI file is overwritten only after both streams
        ' are closed.
        OutStream = New System.IO.StreamWriter(TemporaryFileName, False, System.Text.Encoding.Default)
        InStream = New System.IO.StreamReader(INI_FileName, System.Text.Encoding.Default) ' Open the File for input
        'Copy everything in the INI file until we get to the database section
        INIInputStr = ""
        ' Lines are trimmed and copied up to and including the [Database Connections] header, if
        ' there is one.
        Do Until (INIInputStr = "[Database Connections]" Or InStream.EndOfStream = True)
            INIInputStr = InStream.ReadLine 'Get the input line
            INIInputStr = INIInputStr.Trim
            OutStream.WriteLine(INIInputStr) 'Write the input line to temporary INI file
        Loop
        ' The header is added only when the file ended without it. If the header was the last
        ' line, EndOfStream is true but INIInputStr equals the header, so no second header is
        ' written. An empty file also gets the header.
        If InStream.EndOfStream = True AndAlso INIInputStr <> "[Database Connections]" Then
            OutStream.WriteLine()
            OutStream.WriteLine("[Database Connections]")
        End If
        ' SaveDBConnects writes the current connections right after the header. The old section
        ' body is then skipped by the loop below rather than copied.
        SaveDBConnects(OutStream)
        'Copy the rest of the INI file
        OutStream.WriteLine()
        INIInputStr = ""
        ' Old lines are discarded until a line whose first character is "[". This loop does not
        ' trim, so a header with leading spaces does not stop it.
        Do Until ((String.IsNullOrEmpty(INIInputStr) = False AndAlso INIInputStr.Substring(0, 1) = "[") Or InStream.EndOfStream = True)
            INIInputStr = InStream.ReadLine 'Get the input line
        Loop
        ' The next section header and every line after it are copied, trimmed. If no later section
        ' exists, nothing after the new connections is written.
        If (Not String.IsNullOrEmpty(INIInputStr)) AndAlso INIInputStr.Substring(0, 1) = "[" Then
            OutStream.WriteLine(INIInputStr)
            INIInputStr = ""
            Do Until InStream.EndOfStream = True
                INIInputStr = InStream.ReadLine 'Get the input line
                INIInputStr = INIInputStr.Trim
                OutStream.WriteLine(INIInputStr) 'Write the input line to temporary INI file
            Loop
        End If
        ' Both streams are closed before FileCopy so that the temporary file is complete and the
        ' INI file is no longer open for reading.
        OutStream.Close()
        InStream.Close() 'Close the input stream
        'Replace the INI file with the temp file contents
        FileCopy(TemporaryFileName, INI_FileName)
        Kill(TemporaryFileName)
        'Make a backup file
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub

    Public Sub Write_INI_SizingPanelLock()
        Dim ErrorString As String
        Dim Result As Integer
        ' WritePrivateProfileString returns zero on failure, and that is the only case reported to
        ' the user. Write_INI_Highlight and Write_INI_AutoShowGraphGuide below follow the same
        ' pattern for one key each.
        Result = WritePrivateProfileString("General Preferences", "LockAfterRun", CBooleanWrite(GeneralPref.LockAfterRun), INI_FileName)

        If Result = 0 Then
            ErrorString = "Updating Sizing panel lock in INI file failed - this is typically caused by a write protected file."
            Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If
    End Sub

    Public Sub Write_INI_Highlight()
        Dim ErrorString As String
        Dim Result As Integer
        Result = WritePrivateProfileString("General Preferences", "Highlight", CBooleanWrite(GeneralPref.HighlightRequired), INI_FileName)

        If Result = 0 Then
            ErrorString = "Updating Highlight in INI file failed - this is typically caused by a write protected file."
            Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If
    End Sub

    Public Sub Write_INI_AutoShowGraphGuide()
        Dim ErrorString As String
        Dim Result As Integer

        Result = WritePrivateProfileString("Guide Settings", "AutoShowGraphGuide", CBooleanWrite(GuideSettings.AutoShowGraphGuide), INI_FileName)

        If Result = 0 Then
            ErrorString = "Updating Show Grpah Guide in INI file failed - this is typically caused by a write protected file."
            Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If
    End Sub
    Public Sub Write_INI_GuideColorsXX()
        Try
            Dim ErrorString As String
            Dim Result As Integer
            ' Result starts as the first call's return value, and any later zero forces it to 0.
            ' One message then covers a failure of any of the six writes.
            Result = WritePrivateProfileString("Guide Settings", "DirectionBubbleBackColor", ColorTranslator.ToOle(GuideSettings.DirectionBubbleBackColor), INI_FileName)
            If WritePrivateProfileString("Guide Settings", "DirectionBubbleTextColor", ColorTranslator.ToOle(GuideSettings.DirectionBubbleTextColor), INI_FileName) = 0 Then Result = 0
            If WritePrivateProfileString("Guide Settings", "DirectionBubbleArrowColor", ColorTranslator.ToOle(GuideSettings.DirectionBubbleArrowColor), INI_FileName) = 0 Then Result = 0
            If WritePrivateProfileString("Guide Settings", "GuideFirstLevelTileBackColor", ColorTranslator.ToOle(GuideSettings.GuideFirstLevelTileBackColor), INI_FileName) = 0 Then Result = 0
            If WritePrivateProfileString("Guide Settings", "GuideSecondLevelTileBackColor", ColorTranslator.ToOle(GuideSettings.GuideSecondLevelTileBackColor), INI_FileName) = 0 Then Result = 0
            If WritePrivateProfileString("Guide Settings", "GuideThridLevelTileBackColor", ColorTranslator.ToOle(GuideSettings.GuideThridLevelTileBackColor), INI_FileName) = 0 Then Result = 0
            ' Exceptions raised anywhere in the Try block, including from ShowMessage, are caught
            ' and discarded, so the sub returns without a message in that case.
            If Result = 0 Then
                ErrorString = "Updating Guide colors in INI file failed - this is typically caused by a write protected file."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Module
