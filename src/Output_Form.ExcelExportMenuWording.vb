' Builds the wording of the context-menu item that adds a clicked output-grid value, row, column
' or whole table to the Excel Export Manager, and handles two grid mouse and collapse events.
' GetWordingForExcelExportMenu asks ExcelExportMgr what the current click on the form's QuickGrid
' refers to. It then picks localized list and table names by object type, builds a pipe or
' junction label when needed, and joins these pieces into one sentence that depends on the export
' type. The junction grid MouseUp handler stores the clicked cell and vertical position in
' FORMOutput, and the summary grid collapse handler resets FORMOutput's stored summary position.
Imports C1.Win.C1FlexGrid
Imports Northwoods.Go
Imports EGIS.ShapeFileLib
Imports SharedFunctions.ProcessExplorerCurveFitting
Imports ParametricDataDotNetStandard
Imports System.Windows.Forms
Imports CodeBase.ExcelExportManager
Imports ProtectedModule.RENVEVIAModule


Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the menu sentence for ExportType, for example "Add P12 Velocity to Excel Export
    ''' Manager..." for a single value when the clicked pipe's Number is 12 and ItemString is
    ''' "Velocity". If ExportType matches none of the four cases at the end, the function returns
    ''' Nothing.
    ''' </summary>
    Private Function GetWordingForExcelExportMenu(ByVal ExportType As ExcelExportManager.ExportTypeEnum) As String

        Dim ExportTypeString As String
        Dim ObjectType As ComponentData.objtypesEnum
        Dim ObjectIndex As Integer
        Dim ObjectTag As Integer
        Dim Label As String
        Dim SingleValueTitle As String
        Dim RowTitle As String
        Dim ColumnTitle As String
        Dim TableTitle As String
        Dim ListTypeString As String = ""
        Dim ItemString As String = ""

        ' ObjectType, ObjectIndex and ItemString are read after this call and are set nowhere else
        ' in the function, so all of the wording rests on what the manager reports for the current
        ' click on QuickGrid.
        ExcelExportMgr.GetInfoFromGridClick(QuickGrid, ExportType, ObjectType, ObjectIndex, ObjectTag, ItemString, ColumnTitle)

        ' "Add" opens every sentence and RowTitle closes every sentence, whatever the export type.
        ExportTypeString = "Add"
        SingleValueTitle = "Add"
        RowTitle = "to Excel Export Manager..."

        ' Chooses ListTypeString, which only the column wording uses, and TableTitle, which only
        ' the table wording uses. For an object type not listed here, ListTypeString stays empty
        ' and TableTitle stays unset, and both concatenate as empty text.
        Select Case ObjectType

            Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypePipeInternal, _
                ComponentData.objtypesEnum.objtypeSlurryOutput, ComponentData.objtypesEnum.objtypePipeHTOutput, ComponentData.objtypesEnum.objtypePipeTransient,
                ComponentData.objtypesEnum.objtypeSlurryTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe")
                TableTitle = ListTypeString
                ' Slurry and transient max/min tables replace only the table name, so column
                ' wording for them still speaks of pipe objects.
                If ObjectType = ComponentData.objtypesEnum.objtypeSlurryOutput Then
                    TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Slurry")
                End If
                If ObjectType = ComponentData.objtypesEnum.objtypePipeTransientMaxMin Then
                    TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient Max/Min")
                End If

            Case ComponentData.objtypesEnum.objtypeJct

                ' Only the generic junction grid is tagged "Junction Output". For any other tag,
                ' "Output" is removed to form the junction-type lookup key, so a tag of "Valve
                ' Output" is looked up as "Valve".
                If QuickGrid.Tag = "Junction Output" Then
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction")
                    TableTitle = ListTypeString
                Else
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, QuickGrid.Tag.Replace("Output", "").Trim)
                    TableTitle = ListTypeString
                End If

            Case ComponentData.objtypesEnum.objtypePumpSummary

                ' The fan application names pump-like objects "Compressor/Fan", and every other
                ' application names them "Pump". The transient case below follows the same rule.
                If GetAppNumber("") = AppNumberEnum.appexpFan Then
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Compressor/Fan")
                    TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Summary")
                Else
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Pump")
                    TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Pump Summary")
                End If

            Case ComponentData.objtypesEnum.objtypeValveSummary

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Valve")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Summary")

            Case ComponentData.objtypesEnum.objtypeHexSummary

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Heat Exchanger")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Summary")

            Case ComponentData.objtypesEnum.objtypeTankSummary

                ' The fan application calls these objects tanks, and all other applications call
                ' them reservoirs.
                Select Case GetAppNumber("")
                    Case AppNumberEnum.appexpFan
                        ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Tank")
                        TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Summary")
                    Case Else
                        ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Reservoir")
                        TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Reservoir Summary")
                End Select


            Case ComponentData.objtypesEnum.objtypeGSCGoal

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Goals")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Goals")

            Case ComponentData.objtypesEnum.objtypeGSCVariable

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Variables")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Variables")

            Case ComponentData.objtypesEnum.objtypeJctTransient

                ' Mirrors the junction output case, but matches on the "Transient" grid tag and
                ' strips that word instead.
                If QuickGrid.Tag = "Junction Transient" Then
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction")
                    TableTitle = ListTypeString
                Else
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, QuickGrid.Tag.Replace("Transient", "").Trim)
                    TableTitle = ListTypeString
                End If

            Case ComponentData.objtypesEnum.objtypePumpTransient

                If GetAppNumber("") = AppNumberEnum.appexpFan Then
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Compressor/Fan")
                    TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Transient")
                Else
                    ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Pump")
                    TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Pump Transient")
                End If

            Case ComponentData.objtypesEnum.objtypeValveTransient

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Valve")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Transient")

            Case ComponentData.objtypesEnum.objtypeHexTransient

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Heat Exchanger")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Transient")

            Case ComponentData.objtypesEnum.objtypeTankTransient

                Select Case GetAppNumber("")
                    Case AppNumberEnum.appexpFan
                        ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Tank")
                        TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Transient")
                    Case Else
                        ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Reservoir")
                        TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Reservoir Transient")
                End Select


            Case ComponentData.objtypesEnum.objtypeCostReport

                ' The cost report has no object list, so it gets only a table name.
                ListTypeString = ""
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Cost Report")


            ' Sizing tables list pipes but take their own table titles, so column and table
            ' wording differ for the same pipe list.
            Case ComponentData.objtypesEnum.objtypeSizingSizingTable

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Sizing")

            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe Design Requirements")

            Case ComponentData.objtypesEnum.objtypeSizingJctDesignReq

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction Design Requirements")

            Case ComponentData.objtypesEnum.objtypeSizingPumpDesignReq

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Pump")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pump Design Requirements")

            Case ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq

                ListTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Control Valve")
                TableTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Control Valve Design Requirements")

        End Select

        ' Only single-value and row wording name a specific object, so the label is built only for
        ' those two export types.
        If ExportType = ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue Or ExportType = ExcelExportManager.ExportTypeEnum.grdExportTypeRow Then

            Select Case ObjectType

                Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypePipeInternal, _
                    ComponentData.objtypesEnum.objtypeSlurryOutput, ComponentData.objtypesEnum.objtypePipeHTOutput, ComponentData.objtypesEnum.objtypePipeTransient,
                    ComponentData.objtypesEnum.objtypeSlurryTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin,
                    ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingSizingTable

                    ' For these pipe-based types, ObjectIndex indexes PipeObj directly, and the
                    ' label is "P" followed by the pipe's Number.
                    Label = "P" & PipeObj(ObjectIndex).Number

                Case ComponentData.objtypesEnum.objtypeGSCGoal

                    ' Group goals show their Object1Tag text as is. Pipe goals and any other goal
                    ' type treat Object1Tag as a pipe or junction tag and turn it into an array
                    ' index through PipeIndexFromTag or JctIndexFromTag.
                    Select Case GSCManager.GoalObj(ObjectIndex).ObjectType
                        Case GoalObjTypes.GroupSumObj
                            Label = "Group Sum : " & GSCManager.GoalObj(ObjectIndex).Object1Tag
                        Case GoalObjTypes.GroupMaxMinObj
                            Label = "Group Max/Min : " & GSCManager.GoalObj(ObjectIndex).Object1Tag
                        Case PIPE_TYPE
                            Dim Pt1 As Integer = GSCManager.GoalObj(ObjectIndex).Object1Tag
                            Label = "P" & PipeObj(PipeIndexFromTag(Pt1)).Number
                            ' A differential goal with a second object appends that object, giving
                            ' a label such as "P3 : P7". "None" marks a goal with no second
                            ' object, so the tag is converted to an Integer only when it is not
                            ' that text.
                            If GSCManager.GoalObj(ObjectIndex).Differential And GSCManager.GoalObj(ObjectIndex).Object2Tag <> "None" Then
                                Dim Pt2 As Integer = GSCManager.GoalObj(ObjectIndex).Object2Tag
                                Label = Label & " : P" & PipeObj(PipeIndexFromTag(Pt2)).Number
                            End If
                        Case Else
                            Dim Jt1 As Integer = GSCManager.GoalObj(ObjectIndex).Object1Tag
                            Label = "J" & JctObj(JctIndexFromTag(Jt1)).Number
                            ' Same differential rule as for pipes, giving a label such as "J4 :
                            ' J9".
                            If GSCManager.GoalObj(ObjectIndex).Differential And GSCManager.GoalObj(ObjectIndex).Object2Tag <> "None" Then
                                Dim Jt2 As Integer = GSCManager.GoalObj(ObjectIndex).Object2Tag
                                Label = Label & " : J" & JctObj(JctIndexFromTag(Jt2)).Number
                            End If
                    End Select

                Case ComponentData.objtypesEnum.objtypeGSCVariable

                    ' ObjectIndex indexes VariableObj, so the pipe or junction is found from the
                    ' variable's ObjectTag through PipeIndexFromTag or JctIndexFromTag.
                    If GSCManager.VariableObj(ObjectIndex).ObjectType = PIPE_TYPE Then
                        Label = "P" & PipeObj(PipeIndexFromTag(GSCManager.VariableObj(ObjectIndex).ObjectTag)).Number
                    Else
                        Label = "J" & JctObj(JctIndexFromTag(GSCManager.VariableObj(ObjectIndex).ObjectTag)).Number
                    End If

                Case Else

                    ' Every other object type that reaches this point, including junction, pump,
                    ' valve, tank and heat exchanger rows, takes ObjectIndex as a direct index
                    ' into JctObj.
                    Label = "J" & JctObj(ObjectIndex).Number

            End Select

        End If

        ' Joins the pieces by export type. With ItemString "Velocity" and pipes, a column export
        ' gives "Add Velocity for all Pipe Objects to Excel Export Manager...", and a table export
        ' gives "Add Pipe Table to Excel Export Manager...".
        Select Case ExportType
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue
                GetWordingForExcelExportMenu = ExportTypeString & CStr(" ") & Label & CStr(" ") & ItemString & CStr(" ") & RowTitle
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeRow
                GetWordingForExcelExportMenu = ExportTypeString & CStr(" ") & ItemString & CStr(" ") & Label & " Parameters " & RowTitle
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeColumn
                GetWordingForExcelExportMenu = ExportTypeString & CStr(" ") & ItemString & " for all " & ListTypeString & " Objects " & RowTitle
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeTable
                GetWordingForExcelExportMenu = ExportTypeString & CStr(" ") & TableTitle & " Table " & RowTitle
        End Select

    End Function
    ''' <summary>
    ''' Records which cell of a junction output grid was under the pointer, and stores the pointer's
    ''' Y position in FORMOutput.JctTopShow.
    ''' </summary>
    Private Sub JunctionOutputGrid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        ' This local QuickGrid hides the form's QuickGrid, so the grid the wording function reads
        ' is not changed here. The new instance is replaced right away by the sender.
        Dim QuickGrid As JunctionOutputGrid = New Output_Form.JunctionOutputGrid
        ' The sender must be a JunctionOutputGrid, or this assignment throws an
        ' InvalidCastException.
        QuickGrid = sender
        QuickGrid.MouseDownRow = QuickGrid.MouseRow
        QuickGrid.MouseDownCol = QuickGrid.MouseCol
        FORMOutput.JctTopShow = e.Y
        ' A right-click in column 0 below the first row hides the shared tooltip. Other clicks
        ' only record the position.
        If QuickGrid.MouseDownCol = 0 And QuickGrid.MouseDownRow > 0 Then

            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                globalToolTip.Hide()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Before a summary grid row collapses, resets FORMOutput.SummaryTopShow to 0, moves the grid's
    ''' current column to 0, and repaints the form.
    ''' </summary>
    Private Sub SummaryGrid_BeforeCollapse(ByVal sender As Object, ByVal e As RowColEventArgs)
        FORMOutput.SummaryTopShow = 0
        Dim QuickGrid As SummaryGrid = sender
        QuickGrid.Col = 0
        Refresh()
    End Sub


End Class
