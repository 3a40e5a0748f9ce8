' Loads five groups of user preferences from the INI file into the shared WorkspacePref and
' ParameterData records. Each loader opens its own handle to the file, uses LoadHeadingData to
' find its section heading, and then reads keys one at a time with GetInputLine, converting each
' value before storing it. The three workspace loaders search the heading from
' GetDBSectionHeader(5, False) and the two parameter loaders search index 7. When a loader jumps
' to its cleanup label, it loads that group's defaults, shows an error dialog and closes the file.
' Because every loader opens and closes its own handle and searches from the start, none depends
' on another's file position.
Option Strict Off
Option Explicit On

Partial Friend Class UserOptions_Form
    Inherits Form

    ''' <summary>
    ''' Reads the three label settings (pipe and junction auto-increment, and shift-to-drag) from
    ''' the workspace section, converting each with CInteger.
    ''' </summary>
    Friend Sub LoadUserOptions_Workspace_Labels()
        'This function loads user options from the arrow.ini file

        Dim ErrMsg As String = "Opening " & INI_FileName
        Dim FileNum As Integer = FreeFile()
        ' The file is opened before any jump to cleanup can happen, so both exit paths must close
        ' it. No error handler is present, so an exception from FileOpen (for example, a missing
        ' file) reaches the caller and cleanup does not run.
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Dim InpVal As String
        Dim StartPosition As Integer
        Dim StartLine As Integer

        'Find the section
        LoadHeadingData(FileNum, DatabaseObj(1).GetDBSectionHeader(5, False), StartPosition, False, False)
        ' StartPosition stays 0 when the heading is not found. ErrMsg is then replaced so that the
        ' dialog names the missing heading instead of the generic "Opening" text.
        If StartPosition = 0 Then
            ErrMsg = "Can't find " & DatabaseObj(1).GetDBSectionHeader(5, False) & " heading"
            GoTo cleanup
        End If

        Dim LineInput As Boolean

        ' LineInput is never set True in this method, so the "StartLine = 0 And LineInput" tests
        ' never jump. A key that is absent leaves the current WorkspacePref value untouched, and
        ' reading goes on to the next key.
        LineInput = False

        With WorkspacePref

            ' GetInputLine takes no file number, so keys can only be looked up after
            ' LoadHeadingData has located the section on this handle. A StartLine greater than 0
            ' means the key was found and its text is in InpVal.
            GetInputLine("AutoIncPipe", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .AutoIncPipeLabel = CInteger(InpVal, False)

            GetInputLine("AutoIncJct", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .AutoIncJctLabel = CInteger(InpVal, False)

            GetInputLine("Use Shift For Labels", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .UseShiftForLabelDrags = CInteger(InpVal, False)

        End With

        ' On the normal path the file is closed and the method exits before reaching the cleanup
        ' label.
        FileClose(FileNum)
        Exit Sub

cleanup:

        ' The cleanup label is reached only when the heading is missing. The label defaults are
        ' loaded first, then the message is built and shown, and finally the file opened above is
        ' closed.
        LoadDefaultPrefs_Workspace_Labels()

        Dim ErrString As String
        ErrString = "Error reading " & INI_FileName & " custom workspace preferences. "
        ErrString = ErrString & AppName & " default workspace preferences were used."
        ' ErrMsg is added on its own line when it holds text. For example, a missing heading gives
        ' the generic sentence followed by "Can't find <heading> heading".
        If Not String.IsNullOrEmpty(ErrMsg) Then
            ErrString = ErrString & ControlChars.CrLf & ErrMsg
        End If
        ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)

    End Sub

    ''' <summary>
    ''' Reads workspace colors from the same section as the label settings. Each value is stored as
    ''' an OLE color integer and converted with ColorTranslator.FromOle.
    ''' </summary>
    Friend Sub LoadUserOptions_Workspace_ColorsAndFonts()
        'This function loads user options from the arrow.ini file

        Dim ErrMsg As String = "Opening " & INI_FileName
        Dim FileNum As Integer = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Dim InpVal As String
        Dim StartPosition As Integer
        Dim StartLine As Integer

        'Find the color and fonts section
        LoadHeadingData(FileNum, DatabaseObj(1).GetDBSectionHeader(5, False), StartPosition, False, False)
        If StartPosition = 0 Then
            ErrMsg = "Can't find " & DatabaseObj(1).GetDBSectionHeader(5, False) & " heading"
            GoTo cleanup
        End If

        Dim LineInput As Boolean

        LineInput = False

        With WorkspacePref

            GetInputLine("JunctionLabelColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            ' FromOle reads the integer in OLE byte order, with red in the low byte. A stored
            ' value of 255 therefore becomes pure red, and 16711680 becomes pure blue.
            If StartLine > 0 Then .JctLabelColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("PipeLabelColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .PipeLabelColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("PipeColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .PipeColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("SelectColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .SelectColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("WorkspaceColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .WorkspaceBaseColor = ColorTranslator.FromOle(CInteger(InpVal, False))
            'Set the child/grand child variables to the same value. 
            '2945 - previously the GUI only allowed users to set the base color, but the colors of the children and grandChildren nodes needed to be set manualy in the INI file.  This brings the INI file in line with the GUI
            WorkspacePref.WorkspaceChildColor = WorkspacePref.WorkspaceBaseColor
            ' These copies run whether or not WorkspaceColor was found, so they take whatever base
            ' color is held at this point. Each copied color is overridden below only if its own
            ' key exists. For example, if the file has WorkspaceColor=255 but no
            ' WorkspaceGen3Color line, Gen3 ends up red.
            WorkspacePref.WorkspaceGrandChildColor = WorkspacePref.WorkspaceBaseColor
            WorkspacePref.WorkspaceGen3Color = WorkspacePref.WorkspaceBaseColor
            WorkspacePref.WorkspaceGen4Color = WorkspacePref.WorkspaceBaseColor
            WorkspacePref.WorkspaceOptimizedColor = WorkspacePref.WorkspaceBaseColor
            ' This read must stay after the copies above; otherwise the base-color copy would
            ' overwrite a child color read from the file.
            GetInputLine("WorkspaceChildColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .WorkspaceChildColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("WorkspaceGrandChildColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .WorkspaceGrandChildColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("WorkspaceGen3Color", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .WorkspaceGen3Color = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("WorkspaceGen4Color", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .WorkspaceGen4Color = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("WorkspaceOptimizedColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .WorkspaceOptimizedColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("WorkspaceGridColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then Exit Sub
            If StartLine > 0 Then .GridColor = ColorTranslator.FromOle(CInteger(InpVal, False))
            GetInputLine("UndefinedColor", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .UndefinedColor = ColorTranslator.FromOle(CInteger(InpVal, False))

            GetInputLine("ClosedJctColor", StartLine, InpVal, ErrMsg)
            ' Like the keys above, a missing ClosedJctColor sends the color group to the defaults
            ' only when LineInput is set.
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .ClosedJctColor = ColorTranslator.FromOle(CInteger(InpVal, False))

        End With

        ' Successful reads close the file here; the cleanup path closes it separately after
        ' showing the dialog.
        FileClose(FileNum)
        Exit Sub

cleanup:

        ' Only the colors-and-fonts defaults are loaded here; label and other workspace settings
        ' are left as they are.
        LoadDefaultPrefs_Workspace_ColorsAndFonts()

        Dim ErrString As String
        ErrString = "Error reading " & INI_FileName & " custom workspace preferences. "
        ErrString = ErrString & AppName & " default workspace preferences were used."
        If Not String.IsNullOrEmpty(ErrMsg) Then
            ErrString = ErrString & ControlChars.CrLf & ErrMsg
        End If
        ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)

    End Sub

    ''' <summary>
    ''' Reads the flow, closed-item, transient and GSC symbol settings. Unlike the other loaders, a
    ''' key that is absent here is treated as an error.
    ''' </summary>
    Friend Sub LoadUserOptions_Workspace_Other()
        'This function loads user options from the arrow.ini file

        Dim ErrMsg As String = "Opening " & INI_FileName
        Dim FileNum As Integer = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Dim InpVal As String
        Dim StartPosition As Integer
        Dim StartLine As Integer

        'Find the section
        LoadHeadingData(FileNum, DatabaseObj(1).GetDBSectionHeader(5, False), StartPosition, False, False)
        If StartPosition = 0 Then
            ErrMsg = "Can't find " & DatabaseObj(1).GetDBSectionHeader(5, False) & " heading"
            GoTo cleanup
        End If

        Dim LineInput As Boolean

        LineInput = False

        With WorkspacePref

            GetInputLine("Use Flow Symbols", StartLine, InpVal, ErrMsg)
            ' In this method any missing key jumps straight to cleanup, whatever LineInput holds.
            ' Keys read earlier keep their file values until LoadDefaultPrefs_Workspace_Other
            ' runs, and the dialog shows whatever text ErrMsg holds at that moment.
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then .UseFlowSymbols = CInteger(InpVal, False)

            GetInputLine("Inflow", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                ' An empty or whitespace-only value is stored as a single space character rather
                ' than as the raw text. For example, "Inflow=" and "Inflow=   " both produce " ".
                ' The same rule applies to each symbol key below.
                If String.IsNullOrWhiteSpace(InpVal) Then .InflowSymbol = " "c Else .InflowSymbol = InpVal
            End If

            GetInputLine("Outflow", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .OutflowSymbol = " "c Else .OutflowSymbol = InpVal
            End If

            GetInputLine("Use Closed Symbols", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then .UseClosedSymbols = CInteger(InpVal, False)

            GetInputLine("Pipes", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .ClosedPipeSymbol = " "c Else .ClosedPipeSymbol = InpVal
            End If

            GetInputLine("Junctions", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .ClosedJctSymbol = " "c Else .ClosedJctSymbol = InpVal
            End If

            GetInputLine("Pipe Fittings", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .PipeFittingSymbol = " "c Else .PipeFittingSymbol = InpVal
            End If

            GetInputLine("Transient Data", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .TransientExistsSymbol = " "c Else .TransientExistsSymbol = InpVal
            End If

            GetInputLine("Transient Special Con", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .TransientSpecialConditionSymbol = " "c Else .TransientSpecialConditionSymbol = InpVal
            End If

            GetInputLine("GSC Variable", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .GSCVariable = " "c Else .GSCVariable = InpVal
            End If

            GetInputLine("GSC Goal", StartLine, InpVal, ErrMsg)
            If StartLine = 0 Then GoTo cleanup
            If StartLine > 0 Then
                If String.IsNullOrWhiteSpace(InpVal) Then .GSCGoal = " "c Else .GSCGoal = InpVal
            End If

        End With

        ' All eleven keys were found, so the file is closed and the method returns without showing
        ' a message.
        FileClose(FileNum)

        Exit Sub

cleanup:

        ' Resets this group of symbol settings to defaults after a missing heading or a missing
        ' key, then reports the problem.
        LoadDefaultPrefs_Workspace_Other()

        Dim ErrString As String
        ErrString = "Error reading " & INI_FileName & " custom workspace preferences. "
        ErrString = ErrString & AppName & " default workspace preferences were used."
        If Not String.IsNullOrEmpty(ErrMsg) Then
            ErrString = ErrString & ControlChars.CrLf & ErrMsg
        End If
        ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)

    End Sub

    ''' <summary>
    ''' Reads pipe and junction parameter defaults from the section named by GetDBSectionHeader(7,
    ''' False). These cover the default material, the loss model, the elevation setting, the default
    ''' elevation with its units, the control-valve mode and the sizing design factors.
    ''' </summary>
    Friend Sub LoadUserOptions_Parameters_PipesAndJcts()
        'This function loads user options from the arrow.ini file

        Dim ErrMsg As String = "Opening " & INI_FileName
        Dim FileNum As Integer = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Dim InpVal As String
        Dim StartPosition As Integer
        Dim StartLine As Integer

        'Find the section
        LoadHeadingData(FileNum, DatabaseObj(1).GetDBSectionHeader(7, False), StartPosition, False, False)
        If StartPosition = 0 Then
            ErrMsg = "Can't find " & DatabaseObj(1).GetDBSectionHeader(7, False) & " heading"
            GoTo cleanup
        End If

        Dim LineInput As Boolean

        LineInput = False

        With ParameterData

            GetInputLine("UseLastPipe", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .UseLastPipeAsDefault = CInteger(InpVal, False)

            GetInputLine("DefaultMaterial", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            ' The material name is trimmed of surrounding spaces before it is stored.
            If StartLine > 0 Then .DefaultMaterial = InpVal.Trim

            GetInputLine("Loss Model", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .LossType = CInteger(InpVal, False)

            GetInputLine("Elevation Specified", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            ' The -1 check below runs whether or not the key was found, so it also normalizes any
            ' -1 that ElevationSpecified already held.
            If StartLine > 0 Then .ElevationSpecified = CInteger(InpVal, False)
            'Conversion to a new database (the introduction of typed units) allowed an elevation specified value of -1.  
            'From _Param.Num, an elevation specified value of -1 is equivalent to 1. No need to prompt the user to convert to a newer database.
            If .ElevationSpecified = -1 Then .ElevationSpecified = 1

            GetInputLine("Default Elevation", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then
                ' ErrMsg is set to the key name before the split, and any text still in it
                ' afterwards sends the method to cleanup. SplitValueAndUnits must therefore leave
                ' ErrMsg empty on success, and on failure the dialog ends with its text.
                ErrMsg = "Default Elevation"
                SplitValueAndUnits(InpVal, .DefaultElevation, .DefaultElevationUnits, ErrMsg)
                If Not String.IsNullOrEmpty(ErrMsg) Then GoTo cleanup
            End If
            '-----------
            ';User control may default to always control, or to the user selected control state
            'True or 1 = Always control 
            'False, 0 or not in file => use last control settings
            '------------- DLL will compact to one byte value.  Default will be User not always 
            GetInputLine("Always Control", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            ' CBoolean turns the stored text into the Boolean that selects always-control over the
            ' last-used control state.
            If StartLine > 0 Then .ControlValveDefaultAlwaysControl = CBoolean(InpVal)
            'Sizing Parameters
            GetInputLine("PipeDesign", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            ' The five design factors are each converted with CSingle using the same arguments. An
            ' absent factor keeps its current value, because LineInput stays False.
            If StartLine > 0 Then .DesignFactorPipe = CSingle(InpVal, True, False)

            GetInputLine("PipeDesignLosses", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .DesignFactorPipeLosses = CSingle(InpVal, True, False)

            GetInputLine("JctDesign", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .DesignFactorJct = CSingle(InpVal, True, False)

            GetInputLine("PumpDesign", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .DesignFactorPump = CSingle(InpVal, True, False)

            GetInputLine("PipeDesignHeatTransfer", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            If StartLine > 0 Then .DesignFactorHeatTransfer = CSingle(InpVal, True, False)

        End With

        FileClose(FileNum)

        Exit Sub

cleanup:

        ' The defaults for this parameter group are loaded before the dialog appears; the message
        ' wording refers to parameter preferences rather than workspace preferences.
        LoadDefaultPrefs_Parameters_PipesAndJcts()

        Dim ErrString As String
        ErrString = "Error reading " & INI_FileName & " custom parameter preferences. "
        ErrString = ErrString & AppName & " default parameter preferences were used."
        If Not String.IsNullOrEmpty(ErrMsg) Then
            ErrString = ErrString & ControlChars.CrLf & ErrMsg
        End If
        ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)

    End Sub

    ''' <summary>
    ''' Sets the pressure and flow types and reads only the Power/Efficiency type from the parameter
    ''' section.
    ''' </summary>
    Friend Sub LoadUserOptions_Parameters_ParamTypes()
        'This function loads user options from the arrow.ini file

        Dim ErrMsg As String = "Opening " & INI_FileName
        Dim FileNum As Integer = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Dim InpVal As String
        Dim StartPosition As Integer
        Dim StartLine As Integer

        'Find the section
        LoadHeadingData(FileNum, DatabaseObj(1).GetDBSectionHeader(7, False), StartPosition, False, False)
        If StartPosition = 0 Then
            ErrMsg = "Can't find " & DatabaseObj(1).GetDBSectionHeader(7, False) & " heading"
            GoTo cleanup
        End If

        Dim LineInput As Boolean

        LineInput = False
        ' PressureType and FlowType are always forced to 1 once the heading is found, whatever the
        ' file contains; neither key is read.
        ParameterData.PressureType = 1
        ParameterData.FlowType = 1
        With ParameterData

            GetInputLine("Power/Efficiency", StartLine, InpVal, ErrMsg)
            If StartLine = 0 And LineInput Then GoTo cleanup
            ' As in the other loaders, a missing Power/Efficiency key leaves PowerEffType
            ' unchanged, because LineInput is False.
            If StartLine > 0 Then .PowerEffType = CInteger(InpVal, False)

        End With
        FileClose(FileNum)
        Exit Sub

cleanup:

        ' This label is reached only when the heading is absent; in that case the assignments of
        ' PressureType and FlowType above are skipped.
        LoadDefaultPrefs_Parameters_ParamTypes()

        Dim ErrString As String
        ErrString = "Error reading " & INI_FileName & " custom parameter preferences. "
        ErrString = ErrString & AppName & " default parameter preferences were used."
        If Not String.IsNullOrEmpty(ErrMsg) Then
            ErrString = ErrString & ControlChars.CrLf & ErrMsg
        End If
        ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)

    End Sub

End Class
