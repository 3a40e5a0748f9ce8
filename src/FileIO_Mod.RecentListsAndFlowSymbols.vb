' Keeps a most-recent-first list of project fluids, rebuilds the four previous-file menu items
' from LastFile, and reads the workspace flow and closed-item symbol settings from named input
' lines. UpdateRecentFluidList reads ComponentData.SystemData and writes RecentFluidList and
' NumRecentFluids. Update_LastFileOnMenus turns LastFile entries into FORMMenus items.
' WorkspaceFlowSymbolRead calls GetInputLine once per setting name and stores what it gets in
' WorkspacePref. Option Compare Text makes every "=" string comparison here case-insensitive,
' which is what the duplicate-fluid test relies on.
Option Compare Text
#Region "Imports"
Imports System.IO

#End Region

Partial Module FileIO_Mod

    ''' <summary>
    ''' Moves each qualifying project fluid to slot 1 of the 1-based RecentFluidList and shifts
    ''' older entries down; slot 0 is never used. Project fluids are handled in order 1 to N, so the
    ''' last one handled ends up first. Any exception is swallowed, which can leave the list partly
    ''' updated.
    ''' </summary>
    Friend Sub UpdateRecentFluidList()
        Dim JJ, K As Integer
        Dim FoundSameFluid As Integer
        Dim CurrentFluidName As String
        Try
            ' With no project fluids, the list and its count stay exactly as they were.
            If ComponentData.SystemData.NumberOfProjectFluids <= 0 Then Exit Sub
            For K = 1 To ComponentData.SystemData.NumberOfProjectFluids
                Select Case ComponentData.SystemData.ProjectFluid(K).FluidType
                    ' This case is deliberately empty, so these three fluid types never enter the
                    ' recent list.
                    Case FluidTypes.CPIdealGas, FluidTypes.CPLEGas, FluidTypes.CPSolid
                    Case Else
                        ' The name is normalised by RemoveFluidComma before it is compared and
                        ' stored, so stored names and looked-up names are always in the same form.
                        CurrentFluidName = RemoveFluidComma(ComponentData.SystemData.ProjectFluid(K).FluidName, "", True)
                        FoundSameFluid = 0
                        ' don't add to list if already there.
                        For JJ = 1 To NumRecentFluids
                            ' A match needs the same name (case-insensitive here) and the same
                            ' FluidDBType; the same name with another type becomes a separate
                            ' entry.
                            If RecentFluidList(JJ).Name = CurrentFluidName AndAlso RecentFluidList(JJ).FluidDBType = ComponentData.SystemData.ProjectFluid(K).FluidType Then
                                FoundSameFluid = JJ
                                Exit For
                            End If
                        Next
                        If FoundSameFluid = 0 Then
                            'if gets to here do the following.
                            '1. increment the counter and make area larger if too small
                            '2. move everyone down one to make room for a new one if at top of list
                            NumRecentFluids += 1
                            ' When the list is full the count is clamped, so the new entry takes
                            ' the last slot and the shift below overwrites it, dropping the
                            ' oldest. For example, with Max 5 and Num 5, Num goes to 6 and back to
                            ' 5, FoundSameFluid is 5, and old entry 5 is lost.
                            If NumRecentFluids > MaxRecentFluids Then NumRecentFluids = MaxRecentFluids
                            ' The upper bound equals the count because index 0 is unused, and
                            ' Preserve keeps the existing entries.
                            ReDim Preserve RecentFluidList(NumRecentFluids)
                            FoundSameFluid = NumRecentFluids
                        End If
                        ' if wasn't in list or was then....
                        ' 3. move down to where this one was found.
                        ' if was at end of list, this will shift everyone before it down to
                        ' use the new position that was just opened up above.
                        For JJ = FoundSameFluid - 1 To 1 Step -1
                            ' The loop runs downward from FoundSameFluid-1 so each entry is read
                            ' before its slot is overwritten. If the fluid was found at 3, entry 2
                            ' goes to 3 and entry 1 goes to 2, freeing slot 1. If it was found at
                            ' 1, the loop does nothing.
                            RecentFluidList(JJ + 1).Name = RecentFluidList(JJ).Name
                            RecentFluidList(JJ + 1).FluidDBType = RecentFluidList(JJ).FluidDBType
                            RecentFluidList(JJ + 1).Pressure = RecentFluidList(JJ).Pressure
                            RecentFluidList(JJ + 1).PressureUnits = RecentFluidList(JJ).PressureUnits
                            RecentFluidList(JJ + 1).Temperature = RecentFluidList(JJ).Temperature
                            RecentFluidList(JJ + 1).TemperatureUnits = RecentFluidList(JJ).TemperatureUnits
                            RecentFluidList(JJ + 1).FluidIR = RecentFluidList(JJ).FluidIR
                            RecentFluidList(JJ + 1).IsMixture = RecentFluidList(JJ).IsMixture
                            RecentFluidList(JJ + 1).MassMoleFlag = RecentFluidList(JJ).MassMoleFlag
                            RecentFluidList(JJ + 1).Phase = RecentFluidList(JJ).Phase
                            RecentFluidList(JJ + 1).Accuracy = RecentFluidList(JJ).Accuracy
                            RecentFluidList(JJ + 1).ModelHT = RecentFluidList(JJ).ModelHT
                            ' Fields are copied one by one, so any field added to the entry type
                            ' must be copied here and set below, or moved slots keep stale values.
                            RecentFluidList(JJ + 1).FluidString = RecentFluidList(JJ).FluidString
                        Next
                        ' 4. step is put new in list.
                        RecentFluidList(1).Name = CurrentFluidName
                        RecentFluidList(1).FluidDBType = ComponentData.SystemData.ProjectFluid(K).FluidType
                        ' Pressure, temperature and their units come from the system-wide
                        ' settings, not from the fluid, so every fluid added in one call gets the
                        ' same conditions.
                        RecentFluidList(1).Pressure = ComponentData.SystemData.Pressure
                        RecentFluidList(1).PressureUnits = ComponentData.SystemData.PressureUnits
                        RecentFluidList(1).Temperature = ComponentData.SystemData.Temperature
                        RecentFluidList(1).TemperatureUnits = ComponentData.SystemData.TemperatureUnits
                        Select Case ComponentData.SystemData.ProjectFluid(K).FluidType
                            Case FluidTypes.CPFluid
                                ' IsMixture is stored as an integer: 0 when CPNumFluidsInMixture
                                ' is 0, and -1 otherwise.
                                RecentFluidList(1).FluidIR = ComponentData.SystemData.ProjectFluid(K).CPFluid_IR
                                If ComponentData.SystemData.ProjectFluid(K).CPNumFluidsInMixture = 0 Then
                                    RecentFluidList(1).IsMixture = 0 ' false
                                Else
                                    RecentFluidList(1).IsMixture = -1 ' true
                                End If
                            ' Real-gas mixtures are stored exactly like CPFluid entries.
                            Case FluidTypes.CPRealGasMix
                                RecentFluidList(1).FluidIR = ComponentData.SystemData.ProjectFluid(K).CPFluid_IR
                                If ComponentData.SystemData.ProjectFluid(K).CPNumFluidsInMixture = 0 Then
                                    RecentFluidList(1).IsMixture = 0 ' false
                                Else
                                    RecentFluidList(1).IsMixture = -1 ' true
                                End If
                            Case Else
                                ' Other types have no IR value to keep, so it is recorded as 0 and
                                ' the fluid is never marked as a mixture.
                                RecentFluidList(1).FluidIR = 0
                                RecentFluidList(1).IsMixture = 0 ' false
                        End Select
                        RecentFluidList(1).MassMoleFlag = ComponentData.SystemData.FractionUnitsType
                        RecentFluidList(1).Phase = ComponentData.SystemData.ChempakPhase
                        RecentFluidList(1).Accuracy = ComponentData.SystemData.InterpolationAccuracy
                        RecentFluidList(1).ModelHT = ComponentData.SystemData.VariableProperties
                        ' FluidString keeps the fluid's own BuildData text along with the shared
                        ' settings above.
                        RecentFluidList(1).FluidString = ComponentData.SystemData.ProjectFluid(K).BuildData(False, False)
                End Select
            Next K
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Hides and blanks all four previous-file items, then fills them in order from LastFile(1..4).
    ''' Only entries that are non-empty and still exist on disk are shown. Menu numbers are given
    ''' consecutively, so gaps close up: if LastFile(2) is missing, LastFile(3) appears as item 2
    ''' with "&amp;2".
    ''' </summary>
    Public Sub Update_LastFileOnMenus()
        ' code according to inputs in FORMMenus.Menu_Toolbar
        ' since inputs there used for defaults there and when they are accessed there.
        ' So no need to do any checks here.
        RemoveMissingLastFiles()

        Dim PathFoundInStringLast, FileNameInStringLast, PathRootLast As String
        Dim C1, JJ As Integer
        Dim MenuName As String
        Dim BrCh As String = "\"
        ' Displayed paths are shortened to this many characters by TrimFileName.
        Dim MaxCharacter As Integer = 50
        Dim RootPath = System.IO.Path.GetPathRoot(ProjectDir)
        Dim FilePath_Last As String
        Dim FileName_Last As String
        Dim PathRoot_Last As String
        C1 = 1
        ' Everything is hidden and cleared first, so slots beyond the number of valid files stay
        ' hidden with no leftover text.
        FORMMenus.tb_File_Previous1.Visible = False
        FORMMenus.tb_File_Previous2.Visible = False
        FORMMenus.tb_File_Previous3.Visible = False
        FORMMenus.tb_File_Previous4.Visible = False

        FORMMenus.tb_File_Previous1.Text = ""
        FORMMenus.tb_File_Previous2.Text = ""
        FORMMenus.tb_File_Previous3.Text = ""
        FORMMenus.tb_File_Previous4.Text = ""
        FORMMenus.tb_File_Previous1.UserData = "" ' save for later since changes when selected with no file.
        FORMMenus.tb_File_Previous2.UserData = "" ' save for later since changes when selected with no file.
        FORMMenus.tb_File_Previous3.UserData = "" ' save for later since changes when selected with no file.
        FORMMenus.tb_File_Previous4.UserData = "" ' save for later since changes when selected with no file.
        For JJ = 1 To 4
            If Not String.IsNullOrEmpty(LastFile(JJ)) Then
                ' A file that no longer exists is skipped without using up a menu number.
                If File.Exists(LastFile(JJ)) Then
                    FilePath_Last = System.IO.Path.GetDirectoryName(LastFile(JJ))
                    FileName_Last = System.IO.Path.GetFileName(LastFile(JJ))
                    PathRoot_Last = System.IO.Path.GetPathRoot(LastFile(JJ))
                    ' get file strings for menu
                    PathFoundInStringLast = FilePath_Last & BrCh & FileName_Last
                    ' The full path is rebuilt from directory, backslash and file name, then
                    ' trimmed for display only. The full directory still goes into Hint.
                    FileNameInStringLast = TrimFileName(PathFoundInStringLast, MaxCharacter)
                    ' set menu.
                    Select Case C1
                        Case 1
                            ' The leading "&" makes the item number the menu access key. Text and
                            ' UserData get the same string, and Hint holds the directory with a
                            ' trailing backslash.
                            FORMMenus.tb_File_Previous1.Text = "&" & ToSTR(C1) & " " & FileNameInStringLast
                            FORMMenus.tb_File_Previous1.UserData = "&" & ToSTR(C1) & " " & FileNameInStringLast

                            FORMMenus.tb_File_Previous1.Visible = True
                            FORMMenus.tb_File_Previous1.Hint = FilePath_Last & BrCh
                        Case 2
                            FORMMenus.tb_File_Previous2.Text = "&" & ToSTR(C1) & " " & FileNameInStringLast
                            FORMMenus.tb_File_Previous2.UserData = "&" & ToSTR(C1) & " " & FileNameInStringLast

                            FORMMenus.tb_File_Previous2.Visible = True
                            FORMMenus.tb_File_Previous2.Hint = FilePath_Last & BrCh
                        Case 3
                            FORMMenus.tb_File_Previous3.Text = "&" & ToSTR(C1) & " " & FileNameInStringLast
                            FORMMenus.tb_File_Previous3.UserData = "&" & ToSTR(C1) & " " & FileNameInStringLast

                            FORMMenus.tb_File_Previous3.Visible = True
                            FORMMenus.tb_File_Previous3.Hint = FilePath_Last & BrCh
                        Case 4
                            FORMMenus.tb_File_Previous4.Text = "&" & ToSTR(C1) & " " & FileNameInStringLast
                            FORMMenus.tb_File_Previous4.UserData = "&" & ToSTR(C1) & " " & FileNameInStringLast

                            FORMMenus.tb_File_Previous4.Visible = True
                            FORMMenus.tb_File_Previous4.Hint = FilePath_Last & BrCh
                    End Select
                    ' C1 advances only when an item was actually filled, which is what keeps the
                    ' numbering gap-free.
                    C1 = C1 + 1
                End If
            End If
        Next JJ

    End Sub
    ''' <summary>
    ''' set symbols for widgets 
    ''' </summary>
    ''' <param name="AllRequired"></param>
    ''' <param name="ErrLocation"></param>
    Public Sub WorkspaceFlowSymbolRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)
        Dim NumInputLines As Integer = 0
        ErrLocation = ""

        Dim GNVarName As String = "Use Flow Symbols"
        Dim Coeff_NVals As String


        ' After each call, the value read for GNVarName is taken from Coeff_NVals.
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' This on/off setting is stored as an integer converted by CInteger.
        If NumInputLines > 0 Then WorkspacePref.UseFlowSymbols = CInteger(Coeff_NVals, False)

        GNVarName = "Inflow"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' A blank or whitespace-only value becomes a single space. Otherwise CChar keeps only the
        ' first character, so a value of "->" stores "-".
        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.InflowSymbol = " "c Else WorkspacePref.InflowSymbol = CChar(Coeff_NVals)

        GNVarName = "Outflow"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.OutflowSymbol = " "c Else WorkspacePref.OutflowSymbol = CChar(Coeff_NVals)

        'Toggle closed jct symbols
        GNVarName = "Use Closed Symbols"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' This is an integer toggle, handled like "Use Flow Symbols".
        If NumInputLines > 0 Then WorkspacePref.UseClosedSymbols = CInteger(Coeff_NVals, False)

        'Toggle for showing border on junctions
        GNVarName = "Show Closed Jct Border"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' This is another integer toggle, read the same way.
        If NumInputLines > 0 Then WorkspacePref.ShowClosedJctBorder = CInteger(Coeff_NVals, False)

        'Get Symbol For Pipes
        GNVarName = "Pipes"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' This and each symbol below use the same one-character rule as Inflow.
        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.ClosedPipeSymbol = " "c Else WorkspacePref.ClosedPipeSymbol = CChar(Coeff_NVals)

        'Get Symbol For Junctions
        GNVarName = "Junctions"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.ClosedJctSymbol = " "c Else WorkspacePref.ClosedJctSymbol = CChar(Coeff_NVals)

        'Get Symbol for Pipe Fittings
        GNVarName = "Pipe Fittings"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.PipeFittingSymbol = " "c Else WorkspacePref.PipeFittingSymbol = CChar(Coeff_NVals)

        'Get Symbol for Transient data
        GNVarName = "Transient Data"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' Transient symbols follow the same blank-becomes-space rule.
        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.TransientExistsSymbol = " "c Else WorkspacePref.TransientExistsSymbol = CChar(Coeff_NVals)

        'Get symbol for Transient special conditions
        GNVarName = "Transient Special Con"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.TransientSpecialConditionSymbol = " "c Else WorkspacePref.TransientSpecialConditionSymbol = CChar(Coeff_NVals)

        'Get symbol for GSC variable
        GNVarName = "GSC Variable"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        ' The GSC fields hold single characters as well, read with the same rule.
        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.GSCVariable = " "c Else WorkspacePref.GSCVariable = CChar(Coeff_NVals)

        'Get symbol for GSC goal
        GNVarName = "GSC Goal"
        GetInputLine(GNVarName, NumInputLines, Coeff_NVals, ErrLocation)

        If NumInputLines > 0 Then If String.IsNullOrWhiteSpace(Coeff_NVals) Then WorkspacePref.GSCGoal = " "c Else WorkspacePref.GSCGoal = CChar(Coeff_NVals)

        ' ErrLocation is cleared here whatever GetInputLine last wrote into it, so the caller sees
        ' it empty on a normal return.
        ErrLocation = ""


    End Sub


End Module
