' Builds and shows a graph straight from the workspace selection when a graph menu item is
' clicked. The clicked item's UserData picks the graph kind: values below 100000 are read as a
' GraphData_Form usage (pipe profile, transient pipe data or transient junction data), exactly
' 100000 means transient pipe XTS data, and other values hold a junction type offset by 110000.
' Each branch fills one Graph_Cls with the graph type, a parameter index taken from the item's
' ImageIndex, one GraphMultiParms axis setup, units and the selected pipe or junction tags. The
' finished set goes to FORMGraphData, which loads and builds it in a new tab of the graph tabber,
' while a topmost cancel form shows progress.
Imports AFTSharedCode

Partial Friend Class GraphList_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameter o is not read; every choice comes from e.Item, which is cast to AFTBarItem or
    ''' AFTBarButtonItem inside the outer Try, so a failed cast ends the method through the outer
    ''' Catch and Finally.
    ''' </summary>
    Friend Sub CreateGraphFromWorkspace(ByVal o As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The guide auto-show setting is saved and switched off for the whole build, then restored
        ' in the outer Finally, so it comes back even after an early Exit Sub or an exception.
        Dim AutoShowGuide As Boolean = GuideSettings.AutoShowGraphGuide
        GuideSettings.AutoShowGraphGuide = False
        ' Collects everything the branches decide; it is handed to FORMGraphData only after the
        ' optional item-count check.
        Dim DataGraphSet As New Graph_Cls
        Dim strTitle As String = ""
        Dim FormCancel As New Cancel_Form
        FormCancel.TopMost = True
        FormCancel.Show()
        FormCancel.ShowGenericMessage(GlobalDeclarations.AFTAppName, "Generating Graph from Workspace...", False)
        ' Refresh paints the message now, because the UI thread stays busy until the graph is
        ' built.
        FormCancel.Refresh()
        Try
            ' Below 100000 the UserData is cast to formusageEnum; a value matching none of the
            ' three cases sets nothing, leaves List1 empty and still goes on to build a graph.
            If CType(e.Item, AFTBarItem).UserData < 100000 Then
                Select Case CType(CInt(CType(e.Item, AFTBarItem).UserData), GraphData_Form.formusageEnum)
                    Case GraphData_Form.formusageEnum.formusageGraphProfile
                        DataGraphSet.GraphType = GraphData_Form.formusageEnum.formusageGraphProfile
                        ' The menu item's ImageIndex serves as the output parameter index, and the
                        ' lookup tables below are indexed by it.
                        DataGraphSet.Parameters.Add(e.Item.ImageIndex)

                        Dim mp As New GraphMultiParms
                        ' Under transient analysis the index selects an entry of
                        ' PipeTransOutputParams; otherwise it selects an entry of
                        ' Graphics.PipeProfileParameters.
                        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
                            strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_TRANS_INFO, ComponentData.PipeTransOutputParams(e.Item.ImageIndex).OutputCtrlName, "", "", "", "", "", "")
                            mp.Y1 = e.Item.ImageIndex
                            mp.Y1DesignAlerts = False
                            mp.Y1Maximum = True
                            mp.Y1Minimum = True
                            ' The minimum curve is dropped when the upper-cased localized title
                            ' contains "VAPOR".
                            If CommonStrings.ToUpperAFT(strTitle).Contains("VAPOR") Then mp.Y1Minimum = False
                            mp.Y1Show = True
                            mp.Y1SteadyState = False
                            mp.Y1Units = ComponentData.ParameterData.PreferredUnits(ComponentData.PipeTransOutputParams(e.Item.ImageIndex).UnitType)
                            DataGraphSet.Multiparams.Add(mp)
                            DataGraphSet.XUnits = ComponentData.ParameterData.PreferredUnits(0)
                        Else
                            strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, Graphics.PipeProfileParameters(e.Item.ImageIndex).Description, "", "", "", "", "", "")
                            mp.Y1 = e.Item.ImageIndex
                            mp.Y1DesignAlerts = False
                            mp.Y1Maximum = False
                            mp.Y1Minimum = False
                            mp.Y1Show = True
                            mp.Y1SteadyState = True
                            ' The unit type comes indirectly: the profile parameter names an inlet
                            ' pipe output type, and that output's UnitType is used.
                            Dim unittype As Integer = ComponentData.PipeOutputParams(Graphics.PipeProfileParameters(e.Item.ImageIndex).InletPipeOutputType).UnitType
                            ' A negative unit type leaves Y1Units at whatever GraphMultiParms
                            ' starts with.
                            If unittype >= 0 Then
                                mp.Y1Units = ComponentData.ParameterData.PreferredUnits(unittype)
                            End If
                            DataGraphSet.Multiparams.Add(mp)
                            DataGraphSet.XUnits = ComponentData.ParameterData.PreferredUnits(0)
                        End If
                        ' The prefix follows the analysis type, e.g. "Profile - Max/Min - " plus
                        ' the title under transient analysis, else "Profile - " plus the title.
                        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
                            strTitle = "Profile - Max/Min - " & strTitle
                        Else
                            strTitle = "Profile - " & strTitle
                        End If

                        ' Tag 0 entries in the selection are skipped; the rest go into List1 as
                        ' plain numeric strings.
                        For Each tagnum As Integer In Graph.SelectedWSPipeInletTags
                            If tagnum <> 0 Then DataGraphSet.List1.Add(CStr(tagnum))
                        Next
                        DataGraphSet.ShowMaxMin = GraphData_Form.MaxMinValueChoice.SelectedOnly
                        DataGraphSet.ShowAnimationUsing = GraphData_Form.ShowAnimationUsingType.CurrentSeries

                    Case GraphData_Form.formusageEnum.formusageTransientWHPipeData
                        DataGraphSet.GraphType = GraphData_Form.formusageEnum.formusageTransientWHPipeData
                        DataGraphSet.Parameters.Add(e.Item.ImageIndex)

                        Dim mp As New GraphMultiParms
                        ' Outside transient analysis only the title is set for this graph type; no
                        ' GraphMultiParms entry or XUnits is added.
                        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
                            strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_TRANS_INFO, ComponentData.PipeTransOutputParams(e.Item.ImageIndex).OutputCtrlName, "", "", "", "", "", "")
                            mp.Y1 = e.Item.ImageIndex
                            mp.Y1DesignAlerts = False
                            mp.Y1Maximum = True
                            mp.Y1Minimum = True
                            mp.Y1Show = True
                            mp.Y1SteadyState = False
                            If ComponentData.PipeTransOutputParams(e.Item.ImageIndex).UnitType > -1 Then mp.Y1Units = ComponentData.ParameterData.PreferredUnits(ComponentData.PipeTransOutputParams(e.Item.ImageIndex).UnitType)
                            DataGraphSet.Multiparams.Add(mp)
                            DataGraphSet.XUnits = ComponentData.ParameterData.PreferredUnits(24)
                        Else
                            strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, Graphics.PipeProfileParameters(e.Item.ImageIndex).Description, "", "", "", "", "", "")
                        End If
                        strTitle = "Transient Pipe - " & strTitle

                        'There probably is an easier way to do this, but this should work.
                        'Combined inlet and outlet part together
                        Dim GraphSet As New SortedDictionary(Of String, String)
                        ' The upper-cased caption decides which ends are graphed: "AND" or "INLET"
                        ' adds inlet entries, "AND" or "OUTLET" adds outlet entries.
                        If e.Item.Caption.ToUpper.Contains("AND") Or e.Item.Caption.ToUpper.Contains("INLET") Then
                            For Each tagnum As Integer In Graph.SelectedWSPipeInletTags
                                If tagnum <> 0 Then GraphSet.Add(Format(tagnum, "000000") & "A", "pi" & Format(tagnum, "000000"))
                            Next
                        End If
                        If e.Item.Caption.ToUpper.Contains("AND") Or e.Item.Caption.ToUpper.Contains("OUTLET") Then
                            For Each tagnum As Integer In Graph.SelectedWSPipeOutletTags
                                If tagnum <> 0 Then GraphSet.Add(Format(tagnum, "000000") & "B", "pe" & Format(tagnum, "000000"))
                            Next
                        End If
                        ' A caption naming neither "INLET" nor "OUTLET" adds both ends.
                        If Not e.Item.Caption.ToUpper.Contains("INLET") And Not e.Item.Caption.ToUpper.Contains("OUTLET") Then
                            For Each tagnum As Integer In Graph.SelectedWSPipeInletTags
                                If tagnum <> 0 Then GraphSet.Add(Format(tagnum, "000000") & "A", "pi" & Format(tagnum, "000000"))
                            Next
                            For Each tagnum As Integer In Graph.SelectedWSPipeOutletTags
                                If tagnum <> 0 Then GraphSet.Add(Format(tagnum, "000000") & "B", "pe" & Format(tagnum, "000000"))
                            Next
                        End If
                        ' Values come out in sorted key order, so List1 holds the pi/pe names
                        ' ordered by tag.
                        For Each item As String In GraphSet.Values
                            DataGraphSet.List1.Add(item)
                        Next

                    Case GraphData_Form.formusageEnum.formusageTransientWHJctData
                        DataGraphSet.GraphType = GraphData_Form.formusageEnum.formusageTransientWHJctData
                        DataGraphSet.Parameters.Add(e.Item.ImageIndex)


                        strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TRANS_INFO, ComponentData.JctTransGraphOutputParams(e.Item.ImageIndex).OutputCtrlName, "", "", "", "", "", "")
                        strTitle = "Transient Junction - " & strTitle
                        Dim mp As New GraphMultiParms
                        mp.Y1 = e.Item.ImageIndex
                        mp.Y1DesignAlerts = False
                        mp.Y1Maximum = True
                        mp.Y1Minimum = True
                        mp.Y1Show = True
                        mp.Y1SteadyState = False
                        ' Any failure in looking up the preferred units leaves both unit strings
                        ' empty instead of ending the build.
                        Try
                            mp.Y1Units = ComponentData.ParameterData.PreferredUnits(ComponentData.JctTransGraphOutputParams(e.Item.ImageIndex).UnitType)
                        Catch ex As Exception
                            mp.Y1Units = ""
                            mp.Y1UnitsDisplay = ""
                        End Try
                        DataGraphSet.Multiparams.Add(mp)
                        DataGraphSet.XUnits = ComponentData.ParameterData.PreferredUnits(24)
                        For Each tagnum As Integer In Graph.SelectedWSJunctionTags
                            If tagnum <> 0 Then DataGraphSet.List1.Add(CStr(tagnum))
                        Next
                End Select
            Else
                ' Runs before any cmb_XTSTypes selection below.
                FORMGraphData.LoadTransientTypes()
                ' The comparison yields True only for UserData of exactly 100000; every other
                ' value at or above 100000 falls to the junction branch.
                If CType(e.Item, AFTBarButtonItem).UserData = 100000 = True Then
                    DataGraphSet.GraphType = GraphData_Form.formusageEnum.formusageTransientXTSData
                    DataGraphSet.Parameters.Add(e.Item.ImageIndex)
                    FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Pipes", True)
                    ' PathType is read back from the combo after selecting "Pipes" by caption, so
                    ' it takes whatever value that list holds for the entry.
                    DataGraphSet.PathType = FORMGraphData.cmb_XTSTypes.RENVEVIAListSelectedValue

                    Dim mp As New GraphMultiParms
                    strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_TRANS_INFO, ComponentData.PipeTransOutputParams(e.Item.ImageIndex).OutputCtrlName, "", "", "", "", "", "")
                    mp.Y1 = e.Item.ImageIndex
                    mp.Y1DesignAlerts = False
                    mp.Y1Maximum = True
                    mp.Y1Minimum = True
                    mp.Y1Show = True
                    mp.Y1SteadyState = False
                    mp.Y1Units = ComponentData.ParameterData.PreferredUnits(ComponentData.PipeTransOutputParams(e.Item.ImageIndex).UnitType)
                    DataGraphSet.Multiparams.Add(mp)
                    DataGraphSet.XUnits = ComponentData.ParameterData.PreferredUnits(24)
                    strTitle = "Transient Pipe - " & strTitle
                    For Each tagnum As Integer In Graph.SelectedWSPipeInletTags
                        If tagnum <> 0 Then DataGraphSet.List1.Add(CStr(tagnum))
                    Next
                    DataGraphSet.ShowMaxMin = GraphData_Form.MaxMinValueChoice.SelectedOnly
                    DataGraphSet.ShowAnimationUsing = GraphData_Form.ShowAnimationUsingType.CurrentSeries

                Else
                    Dim ParamGroup As OutputParameter()
                    ' The junction type is the UserData minus 110000; for example, UserData 110000
                    ' + n gives junction type n.
                    Dim jctType As GlobalDeclarations.JunctionTypeEnum = CInt(CType(e.Item, AFTBarButtonItem).UserData - 110000)
                    DataGraphSet.GraphType = GraphData_Form.formusageEnum.formusageTransientXTSData
                    DataGraphSet.Parameters.Add(e.Item.ImageIndex)

                    Dim mp As New GraphMultiParms
                    ' The junction type picks both the output parameter group used for the title
                    ' and units and the cmb_XTSTypes entry. Pumps and tanks choose their caption
                    ' by whether GetAppNumber("") returns 1. Every valve kind shares the valve
                    ' group, and types not listed use the general junction group.
                    Select Case jctType
                        Case GlobalDeclarations.JunctionTypeEnum.PUMP
                            ParamGroup = ComponentData.GetOutputParamGroupFromGroupNumber(ComponentData.OutputParamGroupEnum.paramGroupPmpTransient)
                            If GetAppNumber("") = 1 Then
                                FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Pumps", True)
                            Else
                                FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Compressors/Fans", True)
                            End If
                        Case GlobalDeclarations.JunctionTypeEnum.VALVE, GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE, GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE, GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE, GlobalDeclarations.JunctionTypeEnum.AIR_VALVE, GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                            ParamGroup = ComponentData.GetOutputParamGroupFromGroupNumber(ComponentData.OutputParamGroupEnum.paramGroupValveTransient)
                            FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Valves", True)
                        Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                            ParamGroup = ComponentData.GetOutputParamGroupFromGroupNumber(ComponentData.OutputParamGroupEnum.paramGroupHexTransient)
                            FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Heat Exchangers", True)
                        Case GlobalDeclarations.JunctionTypeEnum.TANK
                            ParamGroup = ComponentData.GetOutputParamGroupFromGroupNumber(ComponentData.OutputParamGroupEnum.paramGroupTankTransient)
                            If GetAppNumber("") = 1 Then
                                FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Reservoir", True)
                            Else
                                FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Tanks", True)
                            End If
                        Case Else
                            ParamGroup = ComponentData.GetOutputParamGroupFromGroupNumber(ComponentData.OutputParamGroupEnum.paramGroupJctTransient)
                            FORMGraphData.cmb_XTSTypes.RENVEVIAListSetSelectedItem("Junctions (General)", True)
                    End Select
                    DataGraphSet.PathType = FORMGraphData.cmb_XTSTypes.RENVEVIAListSelectedValue
                    ' ImageIndex indexes the group chosen above, not PipeTransOutputParams as in
                    ' the pipe branches.
                    strTitle = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TRANS_INFO, ParamGroup(CType(e.Item, AFTBarButtonItem).ImageIndex).OutputCtrlName, "", "", "", "", "", "")
                    mp.Y1 = e.Item.ImageIndex
                    mp.Y1DesignAlerts = False
                    mp.Y1Maximum = True
                    mp.Y1Minimum = True
                    mp.Y1Show = True
                    mp.Y1SteadyState = False
                    ' Units are set only for parameters with UsesUnits. The same preferred unit is
                    ' then selected in cmb_XTSYUnits so the form's list agrees with mp.Y1Units.
                    If ParamGroup(e.Item.ImageIndex).UsesUnits = True Then
                        mp.Y1Units = ComponentData.ParameterData.PreferredUnits(ParamGroup(e.Item.ImageIndex).UnitType)
                        FORMGraphData.cmb_XTSYUnits.RENVEVIAListSetSelectedItem(ComponentData.ParameterData.PreferredUnits(ParamGroup(e.Item.ImageIndex).UnitType), True)
                    End If
                    DataGraphSet.Multiparams.Add(mp)
                    DataGraphSet.XUnits = ComponentData.ParameterData.PreferredUnits(24)
                    strTitle = "Transient Junction - " & strTitle
                    For Each tagnum As Integer In Graph.SelectedWSJunctionTags
                        If tagnum <> 0 Then DataGraphSet.List1.Add(CStr(tagnum))
                    Next


                End If

            End If
            ' Only transient pipe data graphs with more than 20 list entries ask for confirmation;
            ' No is the default button, and Exit Sub still runs the outer Finally.
            If DataGraphSet.List1.Count > 20 And DataGraphSet.GraphType = GraphData_Form.formusageEnum.formusageTransientWHPipeData Then
                Dim mystring As New Text.StringBuilder
                mystring.Append("You have selected ").Append(DataGraphSet.List1.Count).Append(" items to graph. Selecting too many items might result in a longer wait time. Do you want to continue?")
                If ShowMessage(mystring,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' The order matters: the tabber is made active and a new graph added before
            ' FORMGraphData is loaded and built. DoEvents lets pending UI messages run between
            ' these steps.
            Try
                FORMMDI.SetActiveForm(GlobalDeclarations.FormGraphTabber)
                System.Windows.Forms.Application.DoEvents()

                GraphProcessStart(False)
                FormGraphTabber.AddNewGraph(Nothing, Nothing, True)
                System.Windows.Forms.Application.DoEvents()


                ' This must be assigned before GraphParamsLoad, which reads its properties through
                ' FORMGraphData.DataGraphSet.
                FORMGraphData.DataGraphSet = DataGraphSet
                ' AutoRun is set before BuildGraph.
                FORMGraphData.AutoRun = True
                FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
                FORMGraphData.BuildGraph("")
                FORMGraphFormatting.reInit()
            Catch ex As Exception
            Finally
                ' GraphProcessEnd runs whether the build finishes or throws, pairing with
                ' GraphProcessStart above; the exception itself is discarded.
                GraphProcessEnd(False, False)
            End Try
        Catch ex As Exception
        Finally
            ' The progress form is closed on every exit path, including the confirmation refusal
            ' and any caught exception.
            FormCancel.Close()
            GuideSettings.AutoShowGraphGuide = AutoShowGuide
        End Try
    End Sub


End Class
