' Fills the six-column GSC variables grid on the output form and builds a comparison dictionary of
' the same applied variables. The display routine first chooses where values come from: either
' each variable's stored user value, or the transient output file of the current scenario at a
' chosen time step. It then writes one tab-separated line per applied variable into the grid,
' below a header row. The export routine skips the output file, groups the stored values by object
' tag and keys them by object number.
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports CodeBase.CompareTools
Imports CodeBase.CompareTools.CompareTools_Mod
Imports CodeBase.CompareTools.Compare_Export
Imports CodeBase.CompareTools.Compare_Export.Model
Imports DevExpress.XtraTab
Imports CodeBase.MapFeatures
Imports Event_Log
Imports ReportFormats
Imports System.Math

#End Region

Partial Module SolveMod

#Region "Constants"


#End Region

#Region "Module Level Variables"
#End Region

#Region "Public Subs"
#Region "GSC Variables"
    ''' <summary>
    '''     Display GSC variables
    ''' </summary>
    Friend Sub DispGenGSCVariables(Optional ByRef setupoutput As Boolean = True, Optional ByRef timestep As Integer = -1)
        ' Index 0 is never filled and stands for the header row, so builder N holds the text for
        ' grid row N.
        Dim listStringBuilders As New List(Of Text.StringBuilder)

        ' Nothing is drawn unless GSC access is set to use.
        If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then Exit Sub
        Dim ObjText As String, VarUnits As String
        Dim Index As Integer
        Dim VarValUser As Double 'Pressure or DeltaP value
        Dim TransDir As Boolean, FileIndex As Integer, TempSI As Integer

        ' A non-negative time step or output-file-only mode switches value reading to the
        ' transient output file for the current scenario.
        If timestep >= 0 Or UseOutputFileOnly Then
            TransDir = True
            FileIndex = 0

            ' FileIndex stays 0 when no output scenario matches the current one, and the range
            ' check below then falls back to each variable's stored value.
            For TempSI = 1 To MSOutputNumScenarios
                If MSOutputScenarioIndex(TempSI) = ScenarioMgr.CurrentNumber Then
                    FileIndex = MSOutputTransFileIndex(TempSI)
                    Exit For
                End If
            Next TempSI
        Else
            TransDir = False
        End If

        ' Steady runs force timestep to -1, so the corner header shows only "Variable". A
        ' transient call that passes no step takes the form's current step.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            timestep = -1
        ElseIf timestep = -1 And TransDir Then
            timestep = FORMOutput.CurrentStep
        End If

        ' Count1 counts the header row too. For example, 4 applied variables give 5 grid rows.
        Dim Count1 As Integer = GSCManager.NumAppliedVariables + 1
        Dim Count2 As Integer = 6  '6 columns
        Dim AppliedCount As Integer
        Dim Rowidx As Integer, Colidx As Integer
        With FORMOutput.GRD_GSCVariables
            'Set grid dims. and properties.
            If setupoutput Then
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
                .Visible = False
            Else
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone  'Suppress redraw during update
            End If
            .Rows = Count1

            ' With no applied variables, the grid collapses to a disabled 15-pixel strip. A
            ' refresh restores redraw here because the end-of-method restore is never reached.
            If Count1 = 1 Then
                'No data
                .Height = 15
                .Enabled = False
                If Not setupoutput Then .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
                Exit Sub
            End If

            ' This makes NumAppliedVariables + 1 builders, one per grid row including the unused
            ' header slot.
            For index1 As Integer = 0 To GSCManager.NumAppliedVariables
                listStringBuilders.Add(New Text.StringBuilder)
            Next index1

            .Cols = Count2
            .Dock = DockStyle.Fill
            .InitRENVEVIAGrid(FORMOutput.Name, True)
            .Enabled = True
        End With

        ' The tab page that hosts the grid is created only during setup, so a refresh reuses the
        ' existing page.
        If setupoutput Then
            'Set up bar properties
            Dim stab As RENVEVIATab = FORMOutput.TAB_GeneralOutput
            stab.Visible = False
            Dim tabpage As RENVEVIATabPage = New RENVEVIATabPage
            With tabpage
                .Name = "GSC_Variables"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Variables", "", "", "", "", "", "")
                .Tag = "GSC Variables"
                .Controls.Add(FORMOutput.GRD_GSCVariables)
                .BackColor = SystemColors.Control
            End With
            stab.TabPages.Add(tabpage)
            stab = Nothing
        End If

        AppliedCount = 0

        ' AppliedCount becomes the grid row of each applied variable. The number of variables with
        ' Apply set must not exceed NumAppliedVariables, or the builder list index runs out of
        ' range.
        If GSCManager.NumAppliedVariables > 0 Then
            For Index = 1 To GSCManager.NumVariables
                With GSCManager.VariableObj(Index)
                    If .Apply Then
                        AppliedCount += 1

                        ' Fields are appended in header order: variable index, object type,
                        ' object, parameter, value, units.
                        listStringBuilders(AppliedCount).Append(CommonStrings.ToSTR(Index))

                        ' A positive object type is treated as a junction and indexes JctObj.
                        ' Anything else is treated as a pipe and indexes PipeObj.
                        If .ObjectType > 0 Then
                            listStringBuilders(AppliedCount).Append(vbTab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(.ObjectType), "", "", "", "", "", ""))
                            listStringBuilders(AppliedCount).Append(vbTab).Append(JctObj(.ObjectIndex).NumberAndName(True, 2, True))
                        Else
                            listStringBuilders(AppliedCount).Append(vbTab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", ""))
                            listStringBuilders(AppliedCount).Append(vbTab).Append(PipeObj(.ObjectIndex).NumberAndName(True, 2, True))
                        End If

                        listStringBuilders(AppliedCount).Append(vbTab).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetGSCVarText(.ObjectType, .ParameterType), "", "", "", "", "", ""))

                        If TransDir Then
                            If FileIndex > 0 And FileIndex <= MSOutputNumScenarios Then
                                ' Pipe flowrate is read with no unit conversion. It is then scaled
                                ' by the factor Convert_From_DeltaRankine returns for the user's
                                ' units.
                                If .ObjectType = GSCGenericPhysObjTypeEnum.gscGPOPipe AndAlso .ParameterType = GSCPipeParamTypeEnum.gscPipeFlowrate Then
                                    VarValUser = MSOutputTransFile(FileIndex).GetSingleValue( _
                                                    TransObjTypeEnum.TransObjTypeVariable, _
                                                    Index, 1, 0.0!, timestep, "None", True, 0)
                                    'Convert delta Rankine to selected units
                                    VarValUser = Units_Mod.Convert_From_DeltaRankine(CStr(.VariableUserUnits)) * VarValUser
                                ' Junction pressure is also read unconverted and keeps the file's
                                ' own units.
                                ElseIf .ObjectType = GSCGenericPhysObjTypeEnum.gscGPOJunction AndAlso .ParameterType = GSCJunctParamTypeEnum.gscJunctionPressure Then
                                    'always read junction pressure in PSI. otherwise memory overflow
                                    VarValUser = MSOutputTransFile(FileIndex).GetSingleValue( _
                                                    TransObjTypeEnum.TransObjTypeVariable, _
                                                    Index, 1, 0.0!, timestep, "None", True, 0)
                                Else

                                    ' All other variables are read already converted to the
                                    ' variable's user units.
                                    VarValUser = MSOutputTransFile(FileIndex).GetSingleValue( _
                                                    TransObjTypeEnum.TransObjTypeVariable, _
                                                    Index, 1, 0.0!, timestep, CStr(.VariableUserUnits), False, 0)
                                End If

                                ' Junction pressure and surge tank pressure are divided by
                                ' AutoDetectMultiplier after reading, whichever of the read
                                ' branches above produced them.
                                If .ObjectType = GSCGenericPhysObjTypeEnum.gscGPOJunction Then
                                    If .ParameterType = GSCJunctParamTypeEnum.gscJunctionPressure Then VarValUser = VarValUser / AutoDetectMultiplier
                                ElseIf .ObjectType = GSCGenericPhysObjTypeEnum.gscGPOSurgeTank Then
                                    If .ParameterType = GSCSurgeParamTypeEnum.gscSurgeTankPressure Then VarValUser = VarValUser / AutoDetectMultiplier
                                End If
                            Else
                                ' If FileIndex is 0 or beyond the scenario count, the stored user
                                ' value is shown instead of output-file data.
                                VarValUser = .VariableValueUser
                            End If
                        Else
                            VarValUser = .VariableValueUser
                        End If


                        listStringBuilders(AppliedCount).Append(vbTab).Append(FormattedNumber(VarValUser, VarValUser, VarValUser, -1))
                        listStringBuilders(AppliedCount).Append(vbTab)
                        VarUnits = CStr(.VariableUserUnits)
                        ' When the unit string is not a known unit, special output text is written
                        ' in its place.
                        If UnitsExist(VarUnits) Then
                            listStringBuilders(AppliedCount).Append(Units_Mod.GetCustomDisplayUnit(VarUnits))
                        Else
                            listStringBuilders(AppliedCount).Append(GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                        End If

                        ' RowData keeps the variable index because unapplied variables leave gaps.
                        ' For example, if only variables 1 and 3 are applied, rows 1 and 2 carry 1
                        ' and 3.
                        FORMOutput.GRD_GSCVariables.RowData(AppliedCount) = Index
                    End If
                End With

            Next Index
        End If

        ' Clears any error state left in Err before the grid cells are filled.
        Err.Clear()


        With FORMOutput.GRD_GSCVariables
            ' Selecting columns 0 through 5 of the row and assigning Clip spreads the
            ' tab-separated line across those six cells.
            For Rowidx = 1 To Count1 - 1
                .InitCellDataStructForRow(Rowidx)
                .Row = Rowidx
                .RowSel = Rowidx
                .Col = 0
                .ColSel = Count2 - 1
                .Clip = listStringBuilders(Rowidx).ToString()
            Next
            'Set up header
            Rowidx = 0
            Colidx = 0
            ' Column 0 keeps no header label of its own here. Its top-left cell is filled further
            ' down with "Variable" or the time text.
            SetGridColAlignment(FORMOutput.GRD_GSCVariables, TextAlignEnum.CenterBottom, Colidx, 1, TextAlignEnum.CenterCenter)
            Colidx = 1
            .TextMatrix(Rowidx, Colidx) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Object", "", "", "", "", "", "") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Type", "", "", "", "", "", "")
            SetGridColAlignment(FORMOutput.GRD_GSCVariables, TextAlignEnum.LeftBottom, Colidx, 1, TextAlignEnum.CenterTop)
            Colidx = 2
            .TextMatrix(Rowidx, Colidx) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Object", "", "", "", "", "", "")
            SetGridColAlignment(FORMOutput.GRD_GSCVariables, TextAlignEnum.LeftBottom, Colidx, 1, TextAlignEnum.CenterTop)
            Colidx = 3
            .TextMatrix(Rowidx, Colidx) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Parameter", "", "", "", "", "", "")
            SetGridColAlignment(FORMOutput.GRD_GSCVariables, TextAlignEnum.LeftBottom, Colidx, 1, TextAlignEnum.CenterTop)
            Colidx = 4
            .TextMatrix(Rowidx, Colidx) = "Value"
            SetGridColAlignment(FORMOutput.GRD_GSCVariables, TextAlignEnum.RightBottom, Colidx, 1, TextAlignEnum.CenterTop)
            Colidx = 5
            .TextMatrix(Rowidx, Colidx) = "Units"
            SetGridColAlignment(FORMOutput.GRD_GSCVariables, TextAlignEnum.LeftBottom, Colidx, 1, TextAlignEnum.CenterTop)

            For Colidx = 1 To .Cols - 1
                .AutoSizeCols()
            Next

            .Row = 0
            .Col = 0

            ' A negative step gives a plain "Variable" header. Otherwise the cell shows "Time:",
            ' the formatted time for that step and "Variable" on three lines.
            If timestep < 0 Then
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Variable", "", "", "", "", "", "")
            Else
                ObjText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ":"
                ObjText = ObjText & vbCrLf & FORMOutput.CurrentTimeText(timestep, False)
                ObjText = ObjText & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Variable", "", "", "", "", "", "")
                .Text = ObjText
            End If

            For Rowidx = 1 To Count1 - 1
                .Row = Rowidx
            Next
            .AutoSizeCol(0)
            ' Setting Row and Col to -1 leaves no cell selected, and TopRow and LeftCol scroll
            ' back to the first data cell.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ' Refreshes turned redraw off at the start, so it is switched back on here to show the
        ' finished grid.
        If Not setupoutput Then
            'Reset formating
            FORMOutput.GRD_GSCVariables.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
        End If
    End Sub

    ''' <summary>
    ''' Gets GSC Variables and returns a standardized dictionary object for comparing
    ''' </summary>
    Public Function GetGSCVariables(ByRef ExportLog As List(Of String)) As Dictionary(Of String, Parameter)
        ' Progress and failures are appended to the caller's log list rather than raised.
        ExportLog.Add("Starting GSC Variable Export.")

        Dim parameters As New Dictionary(Of String, Parameter)
        Try
            'Create flat file of GSC variables
            If GSCManager Is Nothing OrElse GSCManager.NumAppliedVariables <= 0 Then
                ExportLog.Add("No applied GSC variables found.")
                Return parameters
            End If

            For index = 1 To GSCManager.NumVariables
                Dim myVar As GSCVariable = GSCManager.VariableObj(index)
                If Not myVar.Apply Then
                    Continue For
                End If

                Dim objNumber As Integer
                Dim objName As String
                Dim objType As Integer = myVar.ObjectType

                ' The object number becomes the data key inside each parameter. It comes from
                ' JctObj for positive types and from PipeObj otherwise, as in the display routine.
                If objType > 0 Then
                    objNumber = JctObj(myVar.ObjectIndex).Number
                    objName = JctObj(myVar.ObjectIndex).NumberAndName(True, 2, True)
                Else
                    objNumber = PipeObj(myVar.ObjectIndex).Number
                    objName = PipeObj(myVar.ObjectIndex).NumberAndName(True, 2, True)
                End If

                ' Only the stored user value is exported; transient output-file values are never
                ' read here.
                Dim value As Double = myVar.VariableValueUser
                Dim tag As Integer = myVar.ObjectTag
                Dim paramName As String = GetGSCVarText(myVar.ObjectType, myVar.ParameterType)
                Dim paramUnits = Units_Mod.GetCustomDisplayUnit(CStr(myVar.VariableUserUnits))

                ' Variables that share an object tag collapse into one entry. For example, tag 3
                ' on junctions 10 and 12 gives key "gsc_parameter_3" with data keys "10" and "12".
                Dim paramKey As String = $"gsc_parameter_{tag.ToString}"

                If Not parameters.ContainsKey(paramKey) Then
                    ' The first variable seen with a tag sets the parameter's name and units.
                    ' Empty units are stored as "None".
                    Dim param As New Parameter(tag, paramName, GetType(Double).Name, True, If(String.IsNullOrEmpty(paramUnits), "None", paramUnits))
                    param.Data = New Dictionary(Of String, String)
                    parameters.Add(paramKey, param)
                End If

                Dim datavalue As String = FormattedNumber(value, value, value, -1)
                ' If two variables with the same tag name the same object number, the later one in
                ' index order overwrites the earlier value.
                If parameters(paramKey).Data.ContainsKey(CStr(objNumber)) Then
                    parameters(paramKey).Data(CStr(objNumber)) = datavalue
                Else
                    parameters(paramKey).Data.Add(CStr(objNumber), datavalue)
                End If
            Next

            ExportLog.Add("GSC Variable Export complete.")
            Return parameters
        Catch ex As Exception
            ExportLog.Add($"GSC Variable Export Failed: {ex.Message}")
            ExportLog.Add(ex.StackTrace)
            Return Nothing
        End Try
    End Function
#End Region

#End Region

End Module
