' Writes one general-information item of an export into an Excel worksheet, taking its text from
' the model's system data, the current scenario, the localized string table or the general-output
' list box. ProcessExcelExportItemOther turns the item's start cell into a row and column. For
' parameter IDs 0 to 12 it builds a single labelled string, and for IDs 13 and 14 it gathers a
' list of lines instead. A single string fills just the start cell, while a list is written one
' line per row going down from it. CheckForCellData is called for each cell before it is written,
' and ProcessComments adds cell comments only when the item asks for them. GetLibrarySourcesList
' supplies the list for ID 14 by scanning the same list box that ID 13 copies whole.
Partial Friend Class ExcelExportManager

    ''' <summary>
    ''' Chooses the text for ExportItem.ParameterID and writes it at ExportItem.StartCell;
    ''' ExportItemRow is not used to place anything and is only passed on to CheckForCellData and
    ''' ProcessComments.
    ''' </summary>
    Private Sub ProcessExcelExportItemOther(ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, ByRef ExportItem As ExcelExportItem, ByVal ExportItemRow As Integer)

        Dim PropertyName As String = ""
        '              PropertyUnits= property's units to be displayed
        Dim PropertyUnits As String = ""
        ' FluidStr stays empty in this method, so the fluid labels of ID 7 carry nothing between
        ' the localized "Fluid" and the colon.
        Dim FluidStr As String = ""
        '              PropertyValue= property value to be displayed
        Dim PropertyValue As String

        Dim PrefCol As Integer, PrefRow As Integer
        Dim TempString As String

        ' At most one of these two lists is set, LibrarySources by ID 14 and GeneralOutputSource
        ' by ID 13, and whichever is not Nothing after the Select decides how the cells below are
        ' written.
        Dim LibrarySources As List(Of String)
        Dim GeneralOutputSource As List(Of String)

        'Rev 4.0, 9/1/05, Use Default in report when specific information is not specified.
        Dim Prefix As String
        ' Prefix goes in front of the pressure, temperature, density, viscosity and vapor-pressure
        ' labels (IDs 8 to 12). It is "Default " only when VariableProperties is 1 or 2 and
        ' ConstantDensity is not -1; for example VariableProperties = 2 with ConstantDensity = 0
        ' turns "Density= ..." into "Default Density= ...". A value outside 0 to 3 leaves Prefix
        ' as Nothing, which adds nothing when concatenated.
        Select Case ComponentData.SystemData.VariableProperties
            Case 0
                Prefix = ""
            Case 1
                If ComponentData.SystemData.ConstantDensity = -1 Then
                    Prefix = ""
                Else
                    Prefix = "Default "
                End If
            Case 2
                If ComponentData.SystemData.ConstantDensity = -1 Then
                    Prefix = ""
                Else
                    Prefix = "Default "
                End If
            Case 3
                Prefix = ""
        End Select

        ' PrefRow and PrefCol are filled from StartCell here, and every write below is placed
        ' relative to them.
        ConvertExcelCellReferenceToRC(ExportItem.StartCell, PrefRow, PrefCol, TempString)
        ' IDs 0 to 12 each build one "label: value" or "label= value" string whose label comes
        ' from LanguageObj in the given group, so a translated label is paired with the value as
        ' stored.
        Select Case ExportItem.ParameterID
            Case 0
                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Title", "", "", "", "", "", "") & ": " & ComponentData.OutputData.Title.Trim
            Case 1
                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Analysis run on", "", "", "", "", "", "") & ": " & SolveMod.StartDateAndTime
            Case 2
                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Input File", "", "", "", "", "", "") & ": " & ProjectPathName

            ' Cases 3 to 5 index the scenario collection with CurrentNumber, so they report
            ' whichever scenario is current when the export runs.
            Case 3
                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Output File", "", "", "", "", "", "") & ": " & ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).TransientOutputFileNameFullPath

            Case 4
                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Scenario", "", "", "", "", "", "") & ": " & ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).Name

            ' Uses the same "Scenario" label as ID 4 but shows the scenario's full path rather
            ' than its name.
            Case 5
                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Scenario", "", "", "", "", "", "") & ": " & ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).FullPath
            ' Only the first project fluid is reported. FluidType picks the library text: 0 reads
            ' as the localized "User Specified", and 1 is built from AFTAppName. A FluidType
            ' outside 0 to 7 matches no case.
            Case 6
                With ComponentData.SystemData.ProjectFluid(1)
                    Select Case .FluidType
                        Case 0
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "User Specified", "", "", "", "", "", "")
                        Case 1
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & AFTAppName & " Standard"
                        Case 2
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & "Chempak"
                        Case 3
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & "Chempak Mixture"
                        Case 4
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & "ASME Steam/Water Tables"
                        Case 5
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & "Bayer Liquor"
                        Case 6
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & "REFPROP"
                        Case 7
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", "", "", "", "", "", "") & ": " & "REFPROP Mixture"
                    End Select
                End With
            Case 7
                With ComponentData.SystemData.ProjectFluid(1)
                    Select Case .FluidType
                        Case 0
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", "", "", "", "", "", "") & "= " & .FluidNameAlias.Trim
                        ' For library fluids the alias is shown first, with the library name in
                        ' brackets, when the two differ and the alias is not empty. For example,
                        ' alias "Coolant" with name "Water" gives "Fluid: Coolant (Water)", while
                        ' an empty alias gives "Fluid: Water". Type 0 instead uses "= " and the
                        ' trimmed alias alone.
                        Case 1, 2, 3, 4, 5, 6, 7
                            If .FluidNameAlias <> .FluidName And Not EmptyString(.FluidNameAlias) Then
                                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", "", "", "", "", "", "") & FluidStr & ": " & .FluidNameAlias & " (" & .FluidName & ")"
                            Else
                                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", "", "", "", "", "", "") & FluidStr & ": " & .FluidName
                            End If
                    End Select
                End With
            Case 8
                With ComponentData.SystemData
                    ' Pressure is reported only for fluid types 2, 3, 4, 6 and 7; types 0, 1 and
                    ' 5, and any other value, produce a bare "N/A" with no label or Prefix.
                    Select Case ComponentData.SystemData.ProjectFluid(1).FluidType
                        Case 2, 3, 4, 6, 7
                            If UnitsExist(.PressureUnits) Then
                                PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Pressure", "", "", "", "", "", "") & "= " & ToSTR(.Pressure) & " " & .PressureUnits
                            Else
                                PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Pressure", "", "", "", "", "", "") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Unspecified", "", "", "", "", "", "")
                            End If
                        Case Else
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A", "", "", "", "", "", "")
                    End Select
                End With
            Case 9

                With ComponentData.SystemData
                    Select Case ComponentData.SystemData.ProjectFluid(1).FluidType
                        Case 0
                            PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A", "", "", "", "", "", "")
                        ' For fluid type 1 the label depends on IndependentVariableType: 0 reports
                        ' under "Temperature", and 1 or 2 report under "Solids", both with the
                        ' same Temperature value and units. Missing units give a bare "N/A" here,
                        ' unlike types 2 to 7 below, which keep the label.
                        Case 1
                            'Rev 4.2.1, 2/7/06, Fix bug 2610. Give more prominence to the variable type in the report. 

                            'Make report read more clearly. Currently when temperature is specified to be
                            'an independent variable Table 5 is missing units for the solids temperature.
                            'Change to read "Solids temperature = 0.0 F.
                            If UnitsExist(.TemperatureUnits) Then
                                Select Case ComponentData.SystemData.ProjectFluid(1).IndependentVariableType
                                    Case 0
                                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Temperature", "", "", "", "", "", "") & "= " & ToSTR(.Temperature) & " " & .TemperatureUnits
                                    Case 1, 2
                                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Solids", "", "", "", "", "", "") & "= " & ToSTR(.Temperature) & " " & .TemperatureUnits
                                End Select
                            Else
                                PropertyValue = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A", "", "", "", "", "", "")
                            End If
                        Case 2, 3, 4, 5, 6, 7
                            If UnitsExist(.TemperatureUnits) Then
                                PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Temperature", "", "", "", "", "", "") & "= " & ToSTR(.Temperature) & " " & .TemperatureUnits
                            Else
                                PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Temperature", "", "", "", "", "", "") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A", "", "", "", "", "", "")
                            End If

                    End Select
                End With
            ' Density, viscosity and vapor pressure (IDs 10 to 12) are written for every fluid
            ' type. When UnitsExist fails, "Unspecified" is taken from the SYSTEM_PROPERTIES
            ' group, while ID 8 takes it from GENERAL.
            Case 10
                With ComponentData.SystemData
                    If UnitsExist(.DensityUnits) Then
                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Density", "", "", "", "", "", "") & "= " & ToSTR(.Density) & " " & .DensityUnits
                    Else
                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Density", "", "", "", "", "", "") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Unspecified", "", "", "", "", "", "")
                    End If
                End With

            Case 11
                With ComponentData.SystemData
                    If UnitsExist(.ViscosityUnits) Then
                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Viscosity", "", "", "", "", "", "") & "= " & ToSTR(.Viscosity) & " " & .ViscosityUnits
                    Else
                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Viscosity", "", "", "", "", "", "") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Unspecified", "", "", "", "", "", "")
                    End If
                End With
            Case 12
                With ComponentData.SystemData
                    If UnitsExist(.VaporPressureUnits) Then
                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Vapor Pressure", "", "", "", "", "", "") & "= " & ToSTR(.VaporPressure) & " " & .VaporPressureUnits
                    Else
                        PropertyValue = Prefix & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Vapor Pressure", "", "", "", "", "", "") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Unspecified", "", "", "", "", "", "")
                    End If
                End With

            ' IDs 14 and 13 leave PropertyValue unassigned and fill a list instead, which the
            ' writing block below handles.
            Case 14
                LibrarySources = GetLibrarySourcesList()

            Case 13
                GeneralOutputSource = New List(Of String)
                ' Copies every line of the general-output list box, blank lines included, so its
                ' layout is reproduced row for row in the sheet.
                For Each Item As String In FORMOutput.LST_GeneralOutput.Items
                    GeneralOutputSource.Add(Item)
                Next
        End Select

        ' The library list is checked first. List lines go to consecutive rows in the start
        ' column, so a three-line list starting at B5 fills B5, B6 and B7, with CheckForCellData
        ' called for each cell before it is overwritten.
        If LibrarySources IsNot Nothing Then
            Dim Idx As Integer = 0
            For Each Item As String In LibrarySources
                ' Write each item to Excel
                CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, PrefRow + Idx, PrefCol)
                ExcelWorksheet.Cells(PrefRow + Idx, PrefCol).Value2 = Item
                ' Parsed as ExcelComments And ((Item.Trim = "") = False), so blank lines are still
                ' written to their cell but never get a comment.
                If ExportItem.ExcelComments And Item.Trim = "" = False Then
                    ProcessComments(ExcelWorksheet, ExportItemRow, PrefRow + Idx, PrefCol, "General Output Information", "None")
                End If

                Idx = Idx + 1
            Next

        ElseIf GeneralOutputSource Is Nothing Then
            ' Write out the data
            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, ExcelExportManager.WhatDataIsOverwritten.Data, ExportItemRow, PrefRow, PrefCol)
            ExcelWorksheet.Cells(PrefRow, PrefCol).Value2 = PropertyValue
            'Rev 2.6.3.11, 10/6/03, Inf 533, Check for comments. Write any comments to Excel.
            If ExportItem.ExcelComments Then
                ' Single values are commented under "General Information", while both list forms
                ' use "General Output Information".
                ProcessComments(ExcelWorksheet, ExportItemRow, PrefRow, PrefCol, "General Information", "None")
            End If
        Else
            Dim Idx As Integer = 0
            For Each Item As String In GeneralOutputSource
                ' Write each item to Excel
                CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, PrefRow + Idx, PrefCol)
                ExcelWorksheet.Cells(PrefRow + Idx, PrefCol).Value2 = Item
                'Rev 2.6.3.11, 10/6/03, Inf 533, Check for comments. Write any comments to Excel.
                If ExportItem.ExcelComments And Item.Trim = "" = False Then
                    ProcessComments(ExcelWorksheet, ExportItemRow, PrefRow + Idx, PrefCol, "General Output Information", "None")
                End If

                Idx = Idx + 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the block of general-output lines that starts at the cost-library heading; ID 14 of
    ''' the export writes it to the sheet.
    ''' </summary>
    Private Function GetLibrarySourcesList() As List(Of String)

        Const CostLibMessage As String = "The following cost libraries were used:"

        ' IndexOf needs an exact, whole-line match of the heading and returns -1 when it is
        ' absent.
        Dim Idx As Integer = GlobalDeclarations.FORMOutput.LST_GeneralOutput.Items.IndexOf(CostLibMessage)
        Dim OutList As List(Of String) = New List(Of String)

        ' Add the cost library message
        If Idx = -1 Then
            OutList.Add(CostLibMessage)
            OutList.Add("None")
        Else
            Dim Line As String = GlobalDeclarations.FORMOutput.LST_GeneralOutput.Items(Idx)
            ' Copies from the heading line down to the first empty line or the end of the list.
            ' For example, heading, "LibA", "LibB", "" returns three lines: the heading, LibA and LibB.
            While Line <> ""
                OutList.Add(Line)
                Idx = Idx + 1
                ' Stops at the last list item when no blank line follows the block, so Items(Idx)
                ' is never read past the end.
                If Idx >= GlobalDeclarations.FORMOutput.LST_GeneralOutput.Items.Count Then Exit While
                Line = GlobalDeclarations.FORMOutput.LST_GeneralOutput.Items(Idx)
            End While
        End If

        Return OutList

    End Function

End Class
