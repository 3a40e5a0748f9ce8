' Builds the list of data sources that the Excel export form offers for each export type, and
' converts between a source's object-type key, its localized display name and a pipe-delimited
' combo list. BuildSourceTypeDisplaySortedList refills the shared SourceTypeDisplayDictionary
' using model counts, token states and analysis settings, and appends an asterisk to a name when
' the model has none of that kind. BuildComboListSource, GetKeyFromSource and the general branch
' of GetSourceFromKey rebuild the dictionary before reading it, so their results follow the
' current model and the export type passed in, not an earlier build.
' DoesSpecificJunctionHaveDesignReqs decides whether the junction sizing entries get the asterisk.
Imports System.Text

Partial Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills SourceTypeDisplayDictionary with one entry per source for the given export type, keyed
    ''' by object type. The value is the localized name, with "*" appended when the matching count
    ''' or test finds nothing in the current model. Some sources are left out entirely when their
    ''' token is not checked out or their feature is unused.
    ''' </summary>
    Private Sub BuildSourceTypeDisplaySortedList(CurrentExportType As ExcelExportManager.ExportTypeEnum)
        ' Emptied first because every branch below adds fixed keys, and one dictionary is shared
        ' by every caller, so an earlier build for another export type must not leak entries into
        ' this one.
        SourceTypeDisplayDictionary.Clear()
        Dim LangString As String

        Select Case CurrentExportType
            ' The "other" export type adds nothing, so the dictionary stays empty and
            ' BuildComboListSource returns an empty string.
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeOther

            Case ExcelExportManager.ExportTypeEnum.grdExportTypeGraph
                'profile graph
                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Profile")
                ' Graph entries are starred when the user has defined no graphs of that object
                ' type.
                If Me.CountUserGraphs(ComponentData.objtypesEnum.objtypeProfileGraph) > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeProfileGraph, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeProfileGraph, LangString & "*")
                End If

                'Pump System Curves
                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Pump System Curve")
                If Me.CountUserGraphs(ComponentData.objtypesEnum.objTypePumpSystemCurveGraph) > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objTypePumpSystemCurveGraph, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objTypePumpSystemCurveGraph, LangString & "*")
                End If

                'xts graphs
                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient")
                ' The transient graph appears only while the XTS token is checked out. It is
                ' unstarred only when the analysis type is also XTS transient; with any other
                ' analysis type it is listed with a star.
                If XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeXTSTransientGraph, LangString)
                ElseIf XTSTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeXTSTransientGraph, LangString & "*")
                End If

            ' Every other export type, including the column and table types tested in the cost
            ' section, gets the model-data sources below.
            Case Else

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe")
                ' Pipes and axial points share the same test, so with MaxPipeIndex = 0 both are
                ' shown starred.
                If MaxPipeIndex > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipe, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipe, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Axial Points")
                If MaxPipeIndex > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipeInternal, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipeInternal, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction")
                If MaxJctIndex > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeJct, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeJct, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Compressor/Fan Summary")
                ' The compressor/fan summary counts junctions of the PUMP type.
                If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.PUMP) > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePumpSummary, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePumpSummary, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Summary")
                ' Six counts are summed, so a single valve of any of these kinds, e.g. one check
                ' valve and nothing else (0+0+1+0+0+0 = 1), is enough to leave the valve summary
                ' unstarred.
                If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + ComponentData.NumberOfComponentTypes(ComponentData.objtypesEnum.objtypeSSValvHeadLoss) + ComponentData.NumberOfComponentTypes(ComponentData.objtypesEnum.objtypePrincipalFlowCV) + ComponentData.NumberOfComponentTypes(ComponentData.objtypesEnum.objtypeSSValvOrifice) > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeValveSummary, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeValveSummary, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Summary")
                If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH) > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeHexSummary, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeHexSummary, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Summary")
                If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.TANK) > 0 Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeTankSummary, LangString)
                Else
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeTankSummary, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Goals")
                ' GSC entries are listed only while the GSC token is checked out, and are
                ' unstarred only when the GSC access setting is also "use".
                If GSCTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeGSCGoal, LangString)
                ElseIf GSCTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeGSCGoal, LangString & "*")
                End If

                LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Variables")
                If GSCTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeGSCVariable, LangString)
                ElseIf GSCTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeGSCVariable, LangString & "*")
                End If

                'Transient
                If XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    ' This block runs only with the XTS token checked out and an XTS transient
                    ' analysis. Each transient entry uses the same count test as its steady
                    ' counterpart above.
                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe Transient")
                    If MaxPipeIndex > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipeTransient, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipeTransient, LangString & "*")
                    End If

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction Transient")
                    If MaxJctIndex > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeJctTransient, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeJctTransient, LangString & "*")
                    End If

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Pump Transient")
                    If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.PUMP) > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePumpTransient, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePumpTransient, LangString & "*")
                    End If

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Transient")
                    If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + ComponentData.NumberOfComponentTypes(ComponentData.objtypesEnum.objtypeSSValvHeadLoss) + ComponentData.NumberOfComponentTypes(ComponentData.objtypesEnum.objtypePrincipalFlowCV) + ComponentData.NumberOfComponentTypes(ComponentData.objtypesEnum.objtypeSSValvOrifice) > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeValveTransient, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeValveTransient, LangString & "*")
                    End If

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Transient")
                    If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH) > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeHexTransient, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeHexTransient, LangString & "*")
                    End If

                    ' The tank transient entry always uses the objtypeTankTransient key; only its
                    ' label depends on the application number.
                    If GetAppNumber() = AppNumEnum.appNumNewBatchTank Then
                        LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Transient")
                    Else
                        LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Reservoir Transient")
                    End If

                    ' The label chosen above is starred when the model has no TANK junctions.
                    If ComponentData.NumberOfComponentTypes(JunctionTypeEnum.TANK) > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeTankTransient, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeTankTransient, LangString & "*")
                    End If

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Slurry Transient")
                    If SSLTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesNonSettling Or FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSlurryTransient, LangString)
                    ElseIf SSLTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSlurryTransient, LangString & "*")
                    End If

                    'even if Steady - do the XTS Steady Components, to get the heading (since new variables for some of these)
                ElseIf XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then

                    ' In a steady analysis every transient entry is starred without checking any
                    ' counts, so the entries exist but are marked as having no data.
                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe Transient")
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePipeTransient, LangString & "*")

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction Transient")
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeJctTransient, LangString & "*")

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Pump Transient")
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypePumpTransient, LangString & "*")

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Transient")
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeValveTransient, LangString & "*")

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Transient")
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeHexTransient, LangString & "*")

                    If GetAppNumber() = AppNumEnum.appNumNewBatchTank Then
                        LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Transient")
                    Else
                        LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Reservoir Transient")
                    End If

                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeTankTransient, LangString & "*")

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Slurry Transient")
                    ' As in the transient branch, the slurry entry depends on the SSL token being
                    ' checked out; here it is always starred.
                    If SSLTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSlurryTransient, LangString & "*")
                    End If

                End If '' XTS stuff

                'Design Requirements and Sizing Table
                If IsAutomatedSizingUsedAny() Then

                    ' Sizing entries appear only when automated sizing is used anywhere. The pipe
                    ' entry is starred when no pipe constraint sets exist.
                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Pipe Design Requirements")
                    If Optimization_Mod.PipeConstraints.NumConstraintSets > 0 Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, LangString)
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, LangString & "*")
                    End If

                    ' With no argument the helper searches every junction except pumps and control
                    ' valves, so this entry covers the general junction case and the two entries
                    ' below cover those two types.
                    If DoesSpecificJunctionHaveDesignReqs() Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingJctDesignReq, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction Design Requirements"))
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingJctDesignReq, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction Design Requirements") & "*")
                    End If

                    If DoesSpecificJunctionHaveDesignReqs(JunctionTypeEnum.PUMP) Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Comp./Fan Design Requirements"))
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Comp./Fan Design Requirements") & "*")
                    End If

                    If DoesSpecificJunctionHaveDesignReqs(JunctionTypeEnum.CONTROL_VALVE) Then
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Control Valve Design Requirements"))
                    Else
                        SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Control Valve Design Requirements") & "*")
                    End If

                    LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Sizing")
                    ' The sizing table is never starred; it is listed whenever automated sizing is
                    ' used.
                    SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeSizingSizingTable, LangString)
                End If

                'cost
                If IsAutomatedSizingUsedAny() Or Optimization_Mod.CostSettings.CostLevel > 0 Then

                    ' Cost entries appear when sizing is used or the cost level is above zero.
                    ' Column and table exports get one combined report, and the remaining types in
                    ' this branch get separate pipe and junction reports.
                    Select Case CurrentExportType
                        Case ExcelExportManager.ExportTypeEnum.grdExportTypeColumn, ExcelExportManager.ExportTypeEnum.grdExportTypeTable

                            LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Cost Report")
                            SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeCostReport, LangString)

                        Case Else

                            ' Reached for export types other than column, table, graph and
                            ' "other", since graph and "other" are handled by the outer Select.
                            LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Cost Report Pipes")
                            SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeCostReportPipes, LangString)

                            LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Cost Report Junctions")
                            SourceTypeDisplayDictionary.Add(ComponentData.objtypesEnum.objtypeCostReportJcts, LangString)

                    End Select


                End If

        End Select


    End Sub

    ''' <summary>
    ''' Returns True as soon as one qualifying junction has its constraints flag set and a
    ''' constraint count above zero. PUMP and CONTROL_VALVE are searched by type. Any other value,
    ''' including the default 0, searches every junction that is neither a pump nor a control valve.
    ''' </summary>
    Private Function DoesSpecificJunctionHaveDesignReqs(Optional JunctionTypeToSearch As JunctionTypeEnum = 0) As Boolean
        'Determine whether any constraints are available for the given junction type, or for all other junctions when the type is undefined
        Dim DoesJunctionHaveReqs As Boolean = False

        Select Case JunctionTypeToSearch
            Case JunctionTypeEnum.PUMP, JunctionTypeEnum.CONTROL_VALVE
                Dim JctNum As Integer
                ' Junctions are indexed from 1 to MaxJctIndex. When MaxJctIndex is 0 the loop body
                ' never runs and the result stays False.
                For JctNum = 1 To MaxJctIndex
                    If JctObj(JctNum).JctType = JunctionTypeToSearch Then
                        ' Both conditions must hold, so a junction with the flag set but
                        ' NumConstraints = 0 does not count. AndAlso skips reading NumConstraints
                        ' when the flag is false.
                        If CBool(JctObj(JctNum).SpecificJunctionType.JctHasConstraints) AndAlso JctObj(JctNum).SpecificJunctionType.NumConstraints > 0 Then
                            DoesJunctionHaveReqs = True
                            Exit For
                        End If
                    End If
                Next JctNum
            ' The argument is not compared here. A call with VALVE, for example, gives the same
            ' answer as a call with no argument.
            Case Else
                Dim JctNum As Integer
                For JctNum = 1 To MaxJctIndex
                    If Not (JctObj(JctNum).JctType = JunctionTypeEnum.PUMP Or JctObj(JctNum).JctType = JunctionTypeEnum.CONTROL_VALVE) Then
                        If CBool(JctObj(JctNum).SpecificJunctionType.JctHasConstraints) AndAlso JctObj(JctNum).SpecificJunctionType.NumConstraints > 0 Then
                            DoesJunctionHaveReqs = True
                            Exit For
                        End If
                    End If
                Next JctNum
        End Select

        ' Exit For stops at the first match, so the scan costs at most MaxJctIndex iterations and
        ' often far fewer.
        Return DoesJunctionHaveReqs
    End Function

    ''' <summary>
    ''' Produces the combo box item list for an export type by rebuilding the dictionary and joining
    ''' its display names with "|".
    ''' </summary>
    Private Function BuildComboListSource(ExportType As ExcelExportManager.ExportTypeEnum) As String
        BuildSourceTypeDisplaySortedList(ExportType)
        Dim result As StringBuilder = New StringBuilder()

        Dim FirstEntry As Boolean = True
        ' Names are joined in the dictionary's enumeration order, with starred names kept. Entries
        ' "Pipe", "Axial Points*" and "Junction" give "Pipe|Axial Points*|Junction".
        For Each SourceTypeName As String In SourceTypeDisplayDictionary.Values()
            ' FirstEntry suppresses the separator before the first name only, so the result has no
            ' leading or trailing "|".
            If Not FirstEntry Then
                result.Append("|")
            Else
                FirstEntry = False
            End If
            result.Append(SourceTypeName)
        Next SourceTypeName

        ' An empty dictionary gives an empty string.
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Converts a stored key into the text shown for it. Reserved negative keys map to the
    ''' manager's None, N/A and All strings without touching the dictionary.
    ''' </summary>
    Private Function GetSourceFromKey(Key As Integer, ExportType As ExcelExportManager.ExportTypeEnum) As String
        Dim result As String
        'check for "None"
        If Key = -1 Then
            result = ExcelExportManager.NONE_STRING
        ElseIf Key = -999 Or Key = -9999 Then
            result = ExcelExportManager.NA_STRING
        ElseIf Key = -1000 Then
            result = ExcelExportManager.ALL_STRING
        Else
            ' Rebuilt for the requested export type so the lookup sees exactly the keys that type
            ' would offer, whatever an earlier caller built.
            BuildSourceTypeDisplaySortedList(ExportType)
            ' The Integer key is used directly as the dictionary key. It must be one the rebuild
            ' added for this export type, and the returned name carries the "*" if the source was
            ' starred.
            result = SourceTypeDisplayDictionary.Item(Key)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reverse of GetSourceFromKey. It finds the object-type key whose display name matches the
    ''' given text.
    ''' </summary>
    Private Function GetKeyFromSource(SourceString As String, ExportType As ExcelExportManager.ExportTypeEnum) As Integer

        ' The All string is resolved to -1000 before any rebuild, matching the value
        ' GetSourceFromKey accepts for All.
        If SourceString = ExcelExportManager.ALL_STRING Then
            GetKeyFromSource = -1000
        Else
            ' Rebuilt so that the names being matched, stars included, reflect the current model
            ' and this export type.
            BuildSourceTypeDisplaySortedList(ExportType)
            ' When nothing matches, the loop ends without assigning a result, so the function
            ' returns 0, the default Integer value.
            For Each kvp As KeyValuePair(Of ComponentData.objtypesEnum, String) In SourceTypeDisplayDictionary
                Dim Key As ComponentData.objtypesEnum = kvp.Key
                Dim SourceName As String = kvp.Value
                ' A name matches with or without its star. "Pipe*" matches the stored "Pipe*"
                ' exactly, and plain "Pipe" also matches it through the appended "*", so the key
                ' is found whether or not the model currently has pipes.
                If SourceName = SourceString Or SourceName = (SourceString & "*") Then
                    GetKeyFromSource = Key
                    Exit Function
                End If
            Next kvp
        End If
    End Function

End Class
