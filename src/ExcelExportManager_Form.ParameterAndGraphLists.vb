Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    'Listing of possible keys for the dictionary object:
    '(same as the colToKey method from the ExcelExport_RibbonObject.cls module:
    'pipes  - 2
    'junctions  - 1
    'pumps = 21
    'valves = 23
    'hx = 22
    'tanks = 26
    'GSC Goals = 43
    'GSC Variables = 42
    'SS Pipe Design Reqs = 51
    'SS Jct Design Reqs = 52
    'SS Pump Design Reqs = 53
    'SS CV Design Reqs = 54
    'SS Output Sizing Table = 56
    'Cost Report Pipes = 57
    'Cost Report Jcts = 58
    'Cost Report General = 24
    'AxialPoints = 11

    ''' <summary>
    ''' Every list filled here is cleared first, so each call rebuilds them from the current
    ''' parameters.
    ''' </summary>
    Private Sub BuildParameterLists()
        '******************************
        'Procedure has 2 purposes;
        '1) Takes the parameter arrays and creates separate lists for each object type.
        '2) Determine if the project has certain features/modules to make information optional
        '   in the interface and Excel Exports.
        '******************************

        'Clear out the lists first.
        PipeParameterList.Clear()
        JunctionParameterList.Clear()
        PumpSumParameterList.Clear()
        ValveSumParameterList.Clear()
        HEXSumParameterList.Clear()
        TankSumParameterList.Clear()
        AxialPointsParameterList.Clear()
        GeneralParameterList.Clear()
        SizingTableParameterList.Clear()
        CostReportPipesParameterList.Clear()
        CostReportJctsParameterList.Clear()
        CostReportParameterList.Clear()

        'Load in the current parameters from the arrays into the local lists.
        LoadParametersIntoLocalList(ComponentData.PipeOutputParams, PipeParameterList)
        ' Pipe internal parameters fill the axial-points list (key 11), not a second pipe
        ' list.
        LoadParametersIntoLocalList(ComponentData.PipeInternalParams, AxialPointsParameterList)
        LoadParametersIntoLocalList(ComponentData.JctOutputParams, JunctionParameterList)
        LoadParametersIntoLocalList(ComponentData.PumpSumOutputParams, PumpSumParameterList)
        LoadParametersIntoLocalList(ComponentData.ValveSumOutputParams, ValveSumParameterList)
        LoadParametersIntoLocalList(ComponentData.HexSumOutputParams, HEXSumParameterList)
        LoadParametersIntoLocalList(ComponentData.TankSumOutputParams, TankSumParameterList)
        ' The Nothing array is ignored in the GeneralParameters mode, which adds the fixed set
        ' of fifteen entries instead.
        LoadParametersIntoLocalList(Nothing, GeneralParameterList, ParameterSetToUse.GeneralParameters)

        ' Without automated sizing the sizing-table list is not filled, so it stays empty.
        If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
            LoadParametersIntoLocalList(ComponentData.PipeOptOutputParams, SizingTableParameterList)
        End If

        ' All three cost-report lists come from the same source array. Each Add creates a new
        ' ExcelExportParameterInformation, so the three lists share no entries.
        LoadParametersIntoLocalList(ComponentData.CostReportOutputParams, CostReportPipesParameterList)
        LoadParametersIntoLocalList(ComponentData.CostReportOutputParams, CostReportJctsParameterList)
        LoadParametersIntoLocalList(ComponentData.CostReportOutputParams, CostReportParameterList)

    End Sub

    ''' <summary>
    ''' Example: graph names "Flow" and "Head*" give "Flow|Head*". An empty list gives an empty
    ''' string.
    ''' </summary>
    Private Function BuildComboListGraphListItems(SourceObjectType As ComponentData.objtypesEnum) As String
        Dim GraphListString As New StringBuilder

        Dim FirstItem = True
        Dim ListStrVal As String

        ' Must run first. It clears and refills ListOfGraphItems for this source type.
        GetUserGraphsIntoList(SourceObjectType)

        'Turn the list of strings into a single string seperating each node with a proper delimiter character.
        For Each ListStrVal In ListOfGraphItems
            ' The separator goes before every item except the first, so the string has no
            ' leading or trailing "|".
            If Not FirstItem Then
                GraphListString.Append("|")
            Else
                FirstItem = False
            End If
            GraphListString.Append(ListStrVal)
        Next ListStrVal

        Return GraphListString.ToString

    End Function

    ''' <summary>
    ''' Builds ListOfGraphItems in two passes. First come the project's graph names of the
    ''' matching type, each once. Then come graph names from export items of this source type
    ''' that were not found among them, each suffixed with "*".
    ''' </summary>
    Private Sub GetUserGraphsIntoList(SourceObjectType As ComponentData.objtypesEnum)
        '******************************
        'Procedure to get any special User-customized graphs from the given source object
        'and load these into a list of graphs for the given Source Object.
        'These are the graphs loaded into the Graphs form from the Graph Data form
        'for the given object.
        'Input:  Source Object type to search for
        'OUtput: List of Graphs added to the application.
        '******************************

        Dim GraphsFromObjectType As GraphData_Form.formusageEnum
        Dim SrcGraph As Graph_Cls
        Dim ItemToClone As ExcelExportItem

        ListOfGraphItems.Clear()

        'Set a local variable identifiying what graphs we're searching for.
        GraphsFromObjectType = GetGraphType(SourceObjectType)

        'Go through the app level list of graphs subsets and add any that match to the local list used
        'to load into the combo lists.
        For Each SrcGraph In GlobalDeclarations.CurrentGraphSets
            If GraphsFromObjectType = SrcGraph.GraphType Then
                ' The same name on two graph sets shows up once in the combo list.
                If Not ListOfGraphItems.Contains(SrcGraph.Name) Then
                    ListOfGraphItems.Add(SrcGraph.Name)
                End If
            End If
        Next SrcGraph

        'Now load any options included in the export item list.
        'Go through the list of selected Excel Export Item objects and add them to the items
        'initially read from the application.  New Export items will be kept with the Excel Export file
        ' and will be temporary until saved to the application.
        For Each ItemToClone In GlobalDeclarations.ExcelExportMgr.GetExcelExportItemList
            If ItemToClone.ExportType = ExcelExportItem.ExportTypeEnum.ExportGraph Then

                If ItemToClone.SourceObjectType = SourceObjectType Then
                    'Neither the bare export name nor its "*" entry is in the existing list, so add it based on user file data.
                    If Not ListOfGraphItems.Contains(ItemToClone.GraphListName) AndAlso Not ListOfGraphItems.Contains(ItemToClone.GraphListName & "*") Then
                        ' The "*" marks a graph known only from the export item list, not from
                        ' the project's graph sets.
                        ListOfGraphItems.Add(ItemToClone.GraphListName & "*")
                    End If
                End If
            End If
        Next ItemToClone

    End Sub

    ''' <summary>
    ''' Counts every matching graph set, including repeated names. It ignores export items. The
    ''' result can therefore differ from the length of the list GetUserGraphsIntoList builds,
    ''' which drops duplicates and adds "*" entries.
    ''' </summary>
    Private Function CountUserGraphs(SourceObjectType As ComponentData.objtypesEnum) As Integer
        'Returns a count of how many graphs are on the project for the given Source Object type.
        'Input:  Source Object type to search for
        'Output: The total number of separate Graphs added to the application.
        Dim GraphsFromObjectType As GraphData_Form.formusageEnum
        Dim SrcGraph As Graph_Cls

        Dim GraphsFound As Integer = 0

        'Set a local variable identifiying what graphs we're searching for.
        GraphsFromObjectType = GetGraphType(SourceObjectType)

        'Go through the app level list of graphs subsets and count any that match.
        For Each SrcGraph In GlobalDeclarations.CurrentGraphSets
            If GraphsFromObjectType = SrcGraph.GraphType Then
                GraphsFound += 1
            End If
        Next SrcGraph

        Return GraphsFound

    End Function

    Private Function GetGraphType(SourceObjectType As ComponentData.objtypesEnum) As GraphData_Form.formusageEnum
        'Given a source object, determine the appropriate graph type and return it.
        'Input: Source object type from ExcelExportItem class.
        'Output: Corresponding graph type name.

        Select Case SourceObjectType
            Case ComponentData.objtypesEnum.objtypeProfileGraph
                Return GraphData_Form.formusageEnum.formusageGraphProfile
            Case ComponentData.objtypesEnum.objTypePumpSystemCurveGraph
                Return GraphData_Form.formusageEnum.formusagePumpSystemCurve
            Case ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph
                Return GraphData_Form.formusageEnum.formusageGraphSlurrySystemCurve
            Case ComponentData.objtypesEnum.objtypeForceGraph
                Return GraphData_Form.formusageEnum.formusageTransientWHForceData
            Case ComponentData.objtypesEnum.objtypePFAGraph
                Return GraphData_Form.formusageEnum.formusagePFA
            Case ComponentData.objtypesEnum.objtypeXTSTransientGraph
                Return GraphData_Form.formusageEnum.formusageTransientXTSData
            Case ComponentData.objtypesEnum.objtypeTransientPipeGraph
                Return GraphData_Form.formusageEnum.formusageTransientWHPipeData
            Case ComponentData.objtypesEnum.objtypeTransientJctGraph
                Return GraphData_Form.formusageEnum.formusageTransientWHJctData
            Case Else
                ' Nothing converts to the enum's zero value here. An unmapped source type
                ' therefore matches graph sets whose GraphType is that zero value.
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' StandardParameters mode copies entries from ParameterList. A Nothing array adds nothing,
    ''' and Nothing entries or entries with DisplayStatus not above -1 are skipped.
    ''' GeneralParameters mode ignores ParameterList and appends fixed entries with IDs 0 to 14.
    ''' </summary>
    Private Sub LoadParametersIntoLocalList(ParameterList() As OutputParameter, ByRef ListToAddTo As List(Of ExcelExportParameterInformation),
                                            Optional WhichParameterSet As ExcelExportManager_Form.ParameterSetToUse = ParameterSetToUse.StandardParameters)
        '***********************************************************
        'Used to loop through the newly created Parameter arrays one at a time
        'and add the parameter information into the destination list.
        'If the Parameter DisplayStatus is less than 0 then don't add it to the list.
        'Procedure was stripped out to avoid several loops of If statements
        'to only add certain items to the various lists.  So, this
        'General routine, doesn't add the WSName as the first item in the list
        'like before.  That is now set up in an array of parameters rather than
        'just the strings formerly in the list).

        If ParameterList IsNot Nothing AndAlso WhichParameterSet = ParameterSetToUse.StandardParameters Then
            For Each ParameterItem In ParameterList
                If ParameterItem IsNot Nothing AndAlso ParameterItem.DisplayStatus > -1 Then
                    ListToAddTo.Add(New ExcelExportParameterInformation(ParameterItem.ID, ParameterItem.UnitType, ParameterItem.OutputCtrlName))
                End If
            Next ParameterItem

        ElseIf WhichParameterSet = ParameterSetToUse.GeneralParameters Then
            ' Add all the items to the end of ParameterList so they get included
            ' in special parameter subsets.

            ListToAddTo.Add(New ExcelExportParameterInformation(0, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Model Title", "", "", "", "", "", "")))
            ' The IDs are fixed and only the labels come from the language lookup, so
            ' translation never changes which ID is exported.
            ListToAddTo.Add(New ExcelExportParameterInformation(1, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Analysis Run Date/Time", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(2, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Input File Name", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(3, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Output File Name", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(4, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Scenario Name", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(5, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Scenario Full Path Name", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(6, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Library", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(7, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Name", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(8, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Pressure", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(9, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Temperature", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(10, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Density", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(11, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Viscosity", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(12, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Fluid Vapor Pressure", "", "", "", "", "", "")))
            ListToAddTo.Add(New ExcelExportParameterInformation(13, LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "All General Area Information", "", "", "", "", "", "")))
            ' This label is looked up in the GENERAL language group, unlike the EXCEL_INFO
            ' entries above.
            ListToAddTo.Add(New ExcelExportParameterInformation(14, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Library Sources", "", "", "", "", "", "")))
        End If

        ' Sorts the whole list, including entries that were already in it. List.Sort uses the
        ' default comparison of ExcelExportParameterInformation and throws
        ' InvalidOperationException if that type defines none.
        ListToAddTo.Sort()
    End Sub

    ''' <summary>
    ''' An ObjectTag of -1000 selects every constraint set in the library, with indices 1 to
    ''' NumConstraintSets. Any other tag selects only the constraints on that one object. The
    ''' parameter ID is always a constraint set index. The list for the requested type is
    ''' cleared first. Other object types fall through and return Nothing.
    ''' </summary>
    Friend Function GetSizingDesignReqsParams(ByVal ObjectType As ComponentData.objtypesEnum, ByVal ObjectTag As Integer) As List(Of ExcelExportParameterInformation)
        '******************************
        'Fills out an array of input parameters design conditions (design constraints)
        'that are available to the current workspace.  This is based on the Input Parameters used
        'in the workspace.
        '******************************
        'Get the constraint set index associated with this constraint on this pipe

        Select Case ObjectType

            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
                SizingPipeDesignRequirementsParameterList.Clear()
                If ObjectTag <> -1000 Then
                    Dim PipeIndex = PipeIndexFromTag(ObjectTag)
                    ' Indices run from 1. An object with zero constraints leaves the list
                    ' empty.
                    For i = 1 To PipeObj(PipeIndex).NumConstraints
                        ' The ID is found from the constraint's name, so the name must match a
                        ' set name in PipeConstraints.
                        SizingPipeDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(PipeConstraints.GetConstraintSetIndex(PipeObj(PipeIndex).ConstraintName(i)),
                                                                                     PipeObj(PipeIndex).ConstraintName(i)))
                    Next
                Else
                    For ConstraintSetIndex As Integer = 1 To PipeConstraints.NumConstraintSets
                        SizingPipeDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(ConstraintSetIndex, PipeConstraints.ConstraintSet(ConstraintSetIndex).SetName))
                    Next
                End If
                Return SizingPipeDesignRequirementsParameterList

            Case ComponentData.objtypesEnum.objtypeSizingJctDesignReq
                SizingJctDesignRequirementsParameterList.Clear()
                'Get the constraint set index associated with this constraint on this junction
                If ObjectTag <> -1000 Then
                    Dim JctIndex = JctIndexFromTag(ObjectTag)

                    Dim NumConstraints As Integer = JctObj(JctIndex).SpecificJunctionType.NumConstraints
                    For TmpVal = 1 To NumConstraints
                        SizingJctDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(JctConstraints.GetConstraintSetIndex(JctObj(JctIndex).SpecificJunctionType.
                                                                                     ConstraintName(TmpVal)), JctObj(JctIndex).SpecificJunctionType.ConstraintName(TmpVal)))
                    Next
                Else
                    For ConstraintSetIndex As Integer = 1 To JctConstraints.NumConstraintSets
                        SizingJctDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(ConstraintSetIndex, JctConstraints.ConstraintSet(ConstraintSetIndex).SetName))
                    Next
                End If
                Return SizingJctDesignRequirementsParameterList

            Case ComponentData.objtypesEnum.objtypeSizingPumpDesignReq
                SizingPumpDesignRequirementsParameterList.Clear()
                'Get the constraint set index associated with this constraint on this pump
                If ObjectTag <> -1000 Then
                    ' Pumps are junctions, so the tag goes through JctIndexFromTag and
                    ' SpecificJunctionType. Only the constraint library used for the index
                    ' lookup differs from the junction case.
                    Dim JctIndex = JctIndexFromTag(ObjectTag)

                    Dim NumConstraints As Integer = JctObj(JctIndex).SpecificJunctionType.NumConstraints
                    For TmpVal = 1 To NumConstraints
                        SizingPumpDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(PumpConstraints.GetConstraintSetIndex(JctObj(JctIndex).SpecificJunctionType.
                                                                                     ConstraintName(TmpVal)), JctObj(JctIndex).SpecificJunctionType.ConstraintName(TmpVal)))
                    Next
                Else
                    For ConstraintSetIndex As Integer = 1 To PumpConstraints.NumConstraintSets
                        SizingPumpDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(ConstraintSetIndex, PumpConstraints.ConstraintSet(ConstraintSetIndex).SetName))
                    Next
                End If
                Return SizingPumpDesignRequirementsParameterList


            Case ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                SizingControlValveDesignRequirementsParameterList.Clear()
                'Get the constraint set index associated with this constraint on this control valve
                If ObjectTag <> -1000 Then
                    ' Control valves are also junctions and are read the same way, with
                    ' CVConstraints supplying the set index.
                    Dim JctIndex = JctIndexFromTag(ObjectTag)

                    Dim NumConstraints As Integer = JctObj(JctIndex).SpecificJunctionType.NumConstraints
                    For TmpVal = 1 To NumConstraints
                        SizingControlValveDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(CVConstraints.GetConstraintSetIndex(JctObj(JctIndex).SpecificJunctionType.
                                                                                     ConstraintName(TmpVal)), JctObj(JctIndex).SpecificJunctionType.ConstraintName(TmpVal)))
                    Next
                Else
                    For ConstraintSetIndex As Integer = 1 To CVConstraints.NumConstraintSets
                        SizingControlValveDesignRequirementsParameterList.Add(New ExcelExportParameterInformation(ConstraintSetIndex, CVConstraints.ConstraintSet(ConstraintSetIndex).SetName))
                    Next
                End If
                Return SizingControlValveDesignRequirementsParameterList

        End Select
    End Function

    ''' <summary>
    ''' Has no As clause, so under Option Strict Off it returns Object. Only the first unit,
    ''' ConstraintUnits(1), of the set is returned.
    ''' </summary>
    Friend Function GetSizingUnitString(ByVal ObjectType As ComponentData.objtypesEnum, ByVal ConstraintIndex As Integer, ByVal ObjectTag As Integer)
        Select Case ObjectType
            ' The pipe case indexes the set directly without checking any list.
            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
                Return PipeConstraints.ConstraintSet(ConstraintIndex).ConstraintUnits(1)

            ' For junction, pump and control-valve types, units come back only when
            ' ConstraintIndex is an ID in that type's design-requirement list. Otherwise
            ' the function ends and returns Nothing.
            Case ComponentData.objtypesEnum.objtypeSizingJctDesignReq
                For Each ParamInfo As ExcelExportParameterInformation In SizingJctDesignRequirementsParameterList
                    If ParamInfo.ParameterID = ConstraintIndex Then
                        Return JctConstraints.ConstraintSet(ConstraintIndex).ConstraintUnits(1)
                    End If
                Next

            Case ComponentData.objtypesEnum.objtypeSizingPumpDesignReq
                For Each ParamInfo As ExcelExportParameterInformation In SizingPumpDesignRequirementsParameterList
                    If ParamInfo.ParameterID = ConstraintIndex Then
                        Return PumpConstraints.ConstraintSet(ConstraintIndex).ConstraintUnits(1)
                    End If
                Next

            Case ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                For Each ParamInfo As ExcelExportParameterInformation In SizingControlValveDesignRequirementsParameterList
                    If ParamInfo.ParameterID = ConstraintIndex Then
                        Return CVConstraints.ConstraintSet(ConstraintIndex).ConstraintUnits(1)
                    End If
                Next

        End Select
    End Function

    ''' <summary>
    ''' Joins the ObjLists entries for one key into a "|"-delimited string. A negative key -k is
    ''' linked to key k, and its text is placed right after k's text. Example: keys -5, 3, 5
    ''' with texts "CV", "A", "PRV" give "A|PRV|CV". A negative key with no matching positive
    ''' key is never output. ObjLists.Item throws KeyNotFoundException when ObjectType has no
    ''' entry.
    ''' </summary>
    Private Function BuildComboListObjects(ByRef ObjectType As Integer) As String
        Dim ListOfObjects As New StringBuilder
        Dim AddSeperatorChar = True

        'A list of secondary objects to load after loading in all the primary objects
        'This allows the linking of side-by-side components in the list to be matched together
        'For example:  a PRV junction item is matched with s CV item so someone can usually
        'put a control valve in place of a PRV with ease.
        Dim LinkedObjList As List(Of Integer) = New List(Of Integer)

        'Loop through the list and save off items that need to be save off for later and add the rest...
        For Each TmpKeyValuePair As KeyValuePair(Of Integer, String) In ObjLists.Item(ObjectType)
            ' SortedList enumerates keys in ascending order, so every negative key is
            ' collected before any positive key is reached. The linking depends on that order.
            Dim KeyVal As Integer = TmpKeyValuePair.Key
            Dim KeyItemText As String = TmpKeyValuePair.Value

            'Don't add any linked items to the main listing just yet. Save those off for adding later....
            If KeyVal < 0 Then
                ' Don't add negative values to list at this time.  Save these for post-processing and add to the 
                'end of the list of "Primary" options...These will get entered as a second item in the line in the application.
                LinkedObjList.Add(KeyVal)
            Else
                If Not AddSeperatorChar Then
                    ListOfObjects.Append("|")
                Else
                    AddSeperatorChar = False
                End If
                ListOfObjects.Append(TmpKeyValuePair.Value)

                For Each LinkedListItem As Integer In LinkedObjList
                    ' Exit For keeps only the first link found for a key.
                    If KeyVal = Math.Abs(LinkedListItem) Then
                        ListOfObjects.Append("|")
                        ListOfObjects.Append(ObjLists.Item(ObjectType).Item(LinkedListItem))
                        Exit For
                    End If
                Next

            End If

        Next

        Return ListOfObjects.ToString

    End Function

    ''' <summary>
    ''' Returns the form's own list, not a copy, so a caller that edits it changes what later
    ''' calls see. Any unlisted key returns Nothing, which callers must check before use.
    ''' </summary>
    Private Function GetWhichParameterListToUse(ObjectType As Integer) As List(Of ExcelExportParameterInformation)
        '***********************************************************
        'Given a certain type of object, return a reference to the appropriate
        'list of parameters to load into a column selection. 
        'NOTE: May have to add the WSName and RFrac parameters do this in each case
        'in the list since it is hardcoded specifically per type above.  With that change
        '   the calling procedures will need to change appropriately.
        '***********************************************************
        'The possible values for the object type can be found in the
        ' colToKey function of the ExcelExport_Ribbon object.

        Select Case ObjectType
            Case 1
                Return JunctionParameterList
            Case 2
                Return PipeParameterList
            Case 11
                Return AxialPointsParameterList
            Case 21
                Return PumpSumParameterList
            Case 23
                Return ValveSumParameterList
            Case 22
                Return HEXSumParameterList
            Case 26
                Return TankSumParameterList
            Case 43
                Return GSCGoalsParameterList
            Case 42
                Return GSCVariablesParameterList
            Case 51
                Return SizingPipeDesignRequirementsParameterList
            Case 52
                Return SizingJctDesignRequirementsParameterList
            Case 53
                Return SizingPumpDesignRequirementsParameterList
            Case 54
                Return SizingControlValveDesignRequirementsParameterList
            Case 56     'Output Parameter Groups
                Return SizingTableParameterList
            Case 57     'Cost Report Pipes <- is object type 11 as well(only generated for pipes)
                Return CostReportPipesParameterList
            Case 58     'Cost Report Jcts    <-   object type 12 (only generated for junctions)
                Return CostReportJctsParameterList
            Case 24    'Cost Report General
                Return CostReportParameterList
            ' -9999 is outside the ObjLists key range and selects the general model details.
            Case -9999
                Return GeneralParameterList
            Case Else
                ' No reference possible
                Return Nothing
        End Select

    End Function

End Class
