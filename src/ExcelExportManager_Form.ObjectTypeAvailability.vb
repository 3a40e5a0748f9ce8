' Works out whether a row of the export grid GRD_ExportObjs has any object to export, and turns a
' displayed, translated object-type name back into its ComponentData.objtypesEnum value.
' NoObjectExistsForObjectType reads the enum stored as integer data in column 3 of a row. It picks
' a name for that type and compares it with ExcelExportManager.NA_STRING. If they match, it
' overwrites columns 4 to 6 with N/A text and data. GetObjectTypeKeyFromString matches a type name
' against strings fetched from LanguageObj, and for force names it also reads column 2 of the same
' row, so those cells must be filled before either function is called.
Imports DevExpress.Utils


Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

#Region "Export Tab"

    ''' <summary>
    ''' Returns True only when the chosen name equals NA_STRING, after marking columns 4 to 6 of Row
    ''' as N/A. It returns False for every other name and always returns False for the cost report
    ''' type, which is handled before the N/A check. Column 3 must already carry the type enum as
    ''' integer cell data, because the Select Case dispatches on that value and not on the column's
    ''' text.
    ''' </summary>
    Private Function NoObjectExistsForObjectType(Row As Integer) As Boolean
        Dim ObjectType As ComponentData.objtypesEnum = GetGridCellDataInteger(GRD_ExportObjs, Row, 3) 'Gets the objectType enum value binded to the cell
        Dim SelectedName As String

        ' Each branch yields SelectedName, and only its equality with NA_STRING matters below. The
        ' listed graph types take it from BuildComboListGraphListItems, and most other types take
        ' it from GetFirstObject.
        Select Case ObjectType
            Case ComponentData.objtypesEnum.objtypeForceGraph, ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph, ComponentData.objtypesEnum.objtypeTransientPipeGraph, ComponentData.objtypesEnum.objtypePFAGraph, ComponentData.objtypesEnum.objTypePumpSystemCurveGraph, ComponentData.objtypesEnum.objtypeTransientJctGraph, ComponentData.objtypesEnum.objtypeProfileGraph, ComponentData.objtypesEnum.objtypeXTSTransientGraph
                SelectedName = BuildComboListGraphListItems(ObjectType)
            ' Cost report rows are never reported as empty. Column 4 is set to ALL while columns 5
            ' and 6 become N/A, and the function leaves before the shared N/A block can run.
            Case ComponentData.objtypesEnum.objtypeCostReport
                GRD_ExportObjs.TextMatrix(Row, 4) = ExcelExportManager.ALL_STRING 'Display ALL
                SetGridCellDataInteger(GRD_ExportObjs, -1000, Row, 4) 'Enable the ALL button to stay checked
                GRD_ExportObjs.TextMatrix(Row, 5) = ExcelExportManager.NA_STRING 'Display [N/A]
                SetGridCellDataInteger(GRD_ExportObjs, -99999, Row, 5) 'Set to N/A
                GRD_ExportObjs.TextMatrix(Row, 6) = ExcelExportManager.NA_STRING 'Display [N/A]
                SetGridCellDataInteger(GRD_ExportObjs, -99999, Row, 6) 'Set to N/A
                Return False
            Case ComponentData.objtypesEnum.objtypeForceSet
                ' For a force set, only a "*" anywhere in the column 3 text marks the row as N/A.
                ' Without it SelectedName is never assigned, and the row falls through to the
                ' comparison below with its default value.
                If GRD_ExportObjs.TextMatrix(Row, 3).Contains("*") Then SelectedName = ExcelExportManager.NA_STRING
            Case Else
                ' Every type not named above, such as pipes, junctions, transients and sizing
                ' tables, is resolved through GetFirstObject.
                SelectedName = GetFirstObject(ObjectType)
        End Select

        'Display [N/A]
        If SelectedName = ExcelExportManager.NA_STRING Then
            GRD_ExportObjs.TextMatrix(Row, 4) = ExcelExportManager.NA_STRING
            SetGridCellDataInteger(GRD_ExportObjs, -99999, Row, 4)
            GRD_ExportObjs.TextMatrix(Row, 5) = ExcelExportManager.NA_STRING
            SetGridCellDataInteger(GRD_ExportObjs, -99999, Row, 5)
            GRD_ExportObjs.TextMatrix(Row, 6) = ExcelExportManager.NA_STRING
            SetGridCellDataInteger(GRD_ExportObjs, -99999, Row, 6)
            Return True
        End If
        ' Reached for any name other than NA_STRING, including the unassigned name of a force set
        ' row without a "*".
        Return False
    End Function

    'Given the name of the object, retrieve the key
    Friend Function GetObjectTypeKeyFromString(ByRef ObjectTypeName As String, Row As Integer) As ComponentData.objtypesEnum
        Dim objType As ComponentData.objtypesEnum

        'Get translated phases
        Dim strPipe As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
        Dim strSlurry As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Slurry", "", "", "", "", "", "")
        Dim strJct As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Junction", "", "", "", "", "", "")
        Dim strValve As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupVALVE_INFO, "Valve Summary", "", "", "", "", "", "")
        Dim strHex As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Summary", "", "", "", "", "", "")
        Dim strProfileGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Profile", "", "", "", "", "", "")
        Dim strSystemCurveGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Pump System Curve", "", "", "", "", "", "")
        Dim strSlurrySystemCurveGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Slurry System Curve", "", "", "", "", "", "")
        Dim strGSCGoals As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "GSC Goals", "", "", "", "", "", "")
        Dim strGSCVariables As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "GSC Variables", "", "", "", "", "", "")
        Dim strPipeTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe Transient", "", "", "", "", "", "")
        Dim strSlurryTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Slurry Transient", "", "", "", "", "", "")
        Dim strJctTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Junction Transient", "", "", "", "", "", "")
        Dim strPumpTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPUMP_INFO, "Pump Transient", "", "", "", "", "", "")
        Dim strValveTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupVALVE_INFO, "Valve Transient", "", "", "", "", "", "")
        Dim strHexTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Transient", "", "", "", "", "", "")
        Dim strPipeTransientMaxMin As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Transient Max/Min", "", "", "", "", "", "")
        Dim strForceGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Forces", "", "", "", "", "", "")
        Dim strAFTGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Excitation Frequency Analysis", "", "", "", "", "", "")

        Dim strTransientGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Transient", "", "", "", "", "", "")

        Dim strTransientPipeGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Transient Pipe", "", "", "", "", "", "")
        Dim strTransientJctGraph As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Transient Junction", "", "", "", "", "", "")
        Dim strCompFanSummary As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Summary", "", "", "", "", "", "")
        Dim strPipeInternal As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Axial Points", "", "", "", "", "", "")
        Dim strTankSummary As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupTANK_INFO, "Tank Summary", "", "", "", "", "", "")
        Dim strTankTransient As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupTANK_INFO, "Tank Transient", "", "", "", "", "", "")

        Dim strCostReportPipes As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Cost Report Pipes", "", "", "", "", "", "")
        Dim strCostReportJcts As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Cost Report Junctions", "", "", "", "", "", "")
        Dim strCostReport As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Cost Report", "", "", "", "", "", "")

        Dim strPipeDesignReq As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupOPTIMIZATION, "Pipe Design Requirements", "", "", "", "", "", "")
        Dim strJctDesignReq As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupOPTIMIZATION, "Junction Design Requirements", "", "", "", "", "", "")
        Dim strPumpDesignReq As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupOPTIMIZATION, "Pump Design Requirements", "", "", "", "", "", "")
        Dim strValveDesignReq As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupOPTIMIZATION, "Control Valve Design Requirements", "", "", "", "", "", "")

        Dim strSizingDatabaseSources As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Database Sources", "", "", "", "", "", "")
        Dim strSizingTable As String = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Sizing", "", "", "", "", "", "")

        ' Each Case compares the whole string, so "Cost Report Pipes" never falls into the "Cost
        ' Report" case, and a name with two trailing stars matches nothing. When two translations
        ' come out identical, the first Case listed wins.
        Select Case ObjectTypeName
            'Most of these, can return just with the subsitute text from language table
            Case strPipe, strPipe & "*"
                objType = ComponentData.objtypesEnum.objtypePipe
            Case strPipeInternal, strPipeInternal & "*"
                objType = ComponentData.objtypesEnum.objtypePipeInternal
            Case strSlurry, strSlurry & "*"
                objType = ComponentData.objtypesEnum.objtypeSlurryOutput
            Case strJct, strJct & "*"
                objType = ComponentData.objtypesEnum.objtypeJct
            Case strCompFanSummary, strCompFanSummary & "*"
                objType = ComponentData.objtypesEnum.objtypePumpSummary
            Case strValve, strValve & "*"
                objType = ComponentData.objtypesEnum.objtypeValveSummary
            Case strHex, strHex & "*"
                objType = ComponentData.objtypesEnum.objtypeHexSummary
            Case strTankSummary, strTankSummary & "*"
                objType = ComponentData.objtypesEnum.objtypeTankSummary
            Case strProfileGraph, strProfileGraph & "*" 'The Profile Graph name will never be updated with the change of the first Profile Graph name
                objType = ComponentData.objtypesEnum.objtypeProfileGraph
            Case strSystemCurveGraph, strSystemCurveGraph & "*"
                objType = ComponentData.objtypesEnum.objTypePumpSystemCurveGraph
            Case strSlurrySystemCurveGraph, strSlurrySystemCurveGraph & "*"
                objType = ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph
            Case strGSCGoals, strGSCGoals & "*"
                objType = ComponentData.objtypesEnum.objtypeGSCGoal
            Case strGSCVariables, strGSCVariables & "*"
                objType = ComponentData.objtypesEnum.objtypeGSCVariable
            Case strPipeTransient, strPipeTransient & "*"
                objType = ComponentData.objtypesEnum.objtypePipeTransient
            Case strSlurryTransient, strSlurryTransient & "*"
                objType = ComponentData.objtypesEnum.objtypeSlurryTransient
            Case strJctTransient, strJctTransient & "*"
                objType = ComponentData.objtypesEnum.objtypeJctTransient
            Case strPumpTransient, strPumpTransient & "*"
                objType = ComponentData.objtypesEnum.objtypePumpTransient
            Case strValveTransient, strValveTransient & "*"
                objType = ComponentData.objtypesEnum.objtypeValveTransient
            Case strHexTransient, strHexTransient & "*"
                objType = ComponentData.objtypesEnum.objtypeHexTransient
            Case strTankTransient, strTankTransient & "*"
                objType = ComponentData.objtypesEnum.objtypeTankTransient
            Case strPipeTransientMaxMin, strPipeTransientMaxMin & "*"
                objType = ComponentData.objtypesEnum.objtypePipeTransientMaxMin

            ' The same "Forces" label serves two types, and the row's column 2 integer data tells
            ' them apart. For example, data 4 gives objtypeForceGraph, while 0 or any other value
            ' gives objtypeForceSet.
            Case strForceGraph, strForceGraph & "*"
                If GetGridCellDataInteger(GRD_ExportObjs, Row, 2) = 4 Then
                    objType = ComponentData.objtypesEnum.objtypeForceGraph
                Else
                    objType = ComponentData.objtypesEnum.objtypeForceSet
                End If

            ' The "Excitation Frequency Analysis" label maps to the PFA graph type, not to a type
            ' named after its label.
            Case strAFTGraph, strAFTGraph & "*"
                objType = ComponentData.objtypesEnum.objtypePFAGraph

            ' "Transient" on its own is a separate label from "Transient Pipe" and "Transient
            ' Junction", and with whole-string matching it resolves only to the XTS transient
            ' graph.
            Case strTransientGraph, strTransientGraph & "*"
                objType = ComponentData.objtypesEnum.objtypeXTSTransientGraph
            Case strTransientPipeGraph, strTransientPipeGraph & "*"
                objType = ComponentData.objtypesEnum.objtypeTransientPipeGraph
            Case strTransientJctGraph, strTransientJctGraph & "*"
                objType = ComponentData.objtypesEnum.objtypeTransientJctGraph
                'Sizing objects
            Case strPipeDesignReq, strPipeDesignReq & "*"
                objType = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
            Case strJctDesignReq, strJctDesignReq & "*"
                objType = ComponentData.objtypesEnum.objtypeSizingJctDesignReq
            Case strPumpDesignReq, strPumpDesignReq & "*"
                objType = ComponentData.objtypesEnum.objtypeSizingPumpDesignReq
            Case strValveDesignReq, strValveDesignReq & "*"
                objType = ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
            Case strSizingDatabaseSources, strSizingDatabaseSources & "*"
                objType = ComponentData.objtypesEnum.objtypeSizingDatabaseSources
            Case strSizingTable, strSizingTable & "*"
                objType = ComponentData.objtypesEnum.objtypeSizingSizingTable
            ' The three cost report labels are separate exact matches, so the pipe and junction
            ' variants keep their own enum values.
            Case strCostReportPipes, strCostReportPipes & "*"
                objType = ComponentData.objtypesEnum.objtypeCostReportPipes
            Case strCostReportJcts, strCostReportJcts & "*"
                objType = ComponentData.objtypesEnum.objtypeCostReportJcts
            Case strCostReport, strCostReport & "*"
                objType = ComponentData.objtypesEnum.objtypeCostReport
            ' Exit Function returns the function's implicit result, which was never assigned, so
            ' an unknown name yields the enum's default value, zero. A caller cannot tell this
            ' result apart from an enum member whose value is 0.
            Case Else
                'If something goes wrong, keep object type as Nothing
                Exit Function
        End Select

        ' Reached only when one of the Case labels matched and objType was set.
        Return objType
    End Function

#End Region


End Class
