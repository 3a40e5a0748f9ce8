' Keeps user notes for cells of the output grids in a DataTable, one row per note, keyed by an
' integer id, and copies fields between an OutputNote and a row on add, select, update and delete.
' Saving writes an "[OUTPUT NOTES]" section with a version, a count and one comma-joined line per
' row. Reading clears the table, reads those same keys through GetInputLine and re-adds each
' parsed note through NoteAdd. RefreshOutputGridNotes first collects the grids on three output tab
' controls into lstGrids, keyed by object type and grid tag. SetOutputGridNotes then uses that
' dictionary to write each note's id into the data of the matching grid cell, so the dictionary
' must be rebuilt before notes are applied.
Imports EGIS.Controls2D
Imports System.IO
Imports AFT
Imports C1.Win.C1FlexGrid.Classic
Imports ARROW.Global_Tools.Conversions
Friend Class OutputNoteMgr

    ''' <summary>
    ''' The members follow the column positions 0 to 12 built in the constructor; the methods below
    ''' index rows by those integer positions, so the order here and in the constructor must stay
    ''' the same.
    ''' </summary>
    Friend Enum NoteColumns
        cl01NoteUniqueID
        cl02NoteScenario
        cl03NoteObjectType
        cl04NoteGridTag
        cl05NoteTag
        cl06NoteParameterID
        cl07NoteParameterIDInstance
        cl08NoteText
        cl09NoteBackColor
        cl10NoteWidth
        cl11NoteHeight
        cl12NoteFont
        cl13NoteAlignment
    End Enum

    Friend Property OutputNotesTable As DataTable = New DataTable

    ''' <summary>
    ''' Written into the saved section header; ReadAllOutputNoteData overwrites it with the value
    ''' read from file.
    ''' </summary>
    Dim mvarVersion As Integer = 1
    ''' <summary>
    ''' Field separator used by BuildData to join the 13 column values into one saved line.
    ''' </summary>
    Dim comma As String = ","
    ''' <summary>
    ''' Keyed as "&lt;object type number&gt;-&lt;grid tag&gt;", filled by AddGridTolistGrids and
    ''' read by SetOutputGridNotes.
    ''' </summary>
    Dim lstGrids As New Dictionary(Of String, GridAndDisplayOrder)
    ''' <summary>
    ''' Builds the 13 columns in NoteColumns order, because BuildData, NoteAdd, NoteSelect and
    ''' NoteUpdate address them by position.
    ''' </summary>
    Public Sub New()
        Dim KeyColAcc As DataColumn
        Dim KeyColScenario As DataColumn
        Dim KeyColObjectType As DataColumn
        Dim KeyColGridTag As DataColumn
        Dim KeyColNoteTag As DataColumn
        Dim KeyColParameterID As DataColumn
        Dim KeyColParameterIDInstance As DataColumn
        Dim KeyColNoteText As DataColumn
        Dim KeyColBackColor As DataColumn
        Dim KeyColWidth As DataColumn
        Dim KeyColHeight As DataColumn
        Dim KeyColFont As DataColumn
        Dim KeyColNoteAlignment As DataColumn

        KeyColAcc = New DataColumn("NoteUniqueID", GetType(Integer))
        KeyColScenario = New DataColumn("NoteScenario", GetType(String))
        KeyColObjectType = New DataColumn("NoteObjectType", GetType(Integer))
        KeyColGridTag = New DataColumn("NoteGridTag", GetType(String))
        KeyColNoteTag = New DataColumn("NoteTag", GetType(Integer))
        KeyColParameterID = New DataColumn("NoteParameterID", GetType(Integer))
        KeyColParameterIDInstance = New DataColumn("NoteParameterIDInstance", GetType(Integer))
        KeyColNoteText = New DataColumn("NoteText", GetType(String))
        KeyColBackColor = New DataColumn("NoteBackColor", GetType(Integer))
        KeyColWidth = New DataColumn("NoteWidth", GetType(Integer))
        KeyColHeight = New DataColumn("NoteHeight", GetType(Integer))
        KeyColFont = New DataColumn("NoteFont", GetType(String))
        KeyColNoteAlignment = New DataColumn("NoteAlignment", GetType(Integer))

        OutputNotesTable.Columns.Clear()
        OutputNotesTable.Columns.Add(KeyColAcc)
        OutputNotesTable.Columns.Add(KeyColScenario)
        OutputNotesTable.Columns.Add(KeyColObjectType)
        OutputNotesTable.Columns.Add(KeyColGridTag)
        OutputNotesTable.Columns.Add(KeyColNoteTag)
        OutputNotesTable.Columns.Add(KeyColParameterID)
        OutputNotesTable.Columns.Add(KeyColParameterIDInstance)
        OutputNotesTable.Columns.Add(KeyColNoteText)
        OutputNotesTable.Columns.Add(KeyColBackColor)
        OutputNotesTable.Columns.Add(KeyColWidth)
        OutputNotesTable.Columns.Add(KeyColHeight)
        OutputNotesTable.Columns.Add(KeyColFont)
        OutputNotesTable.Columns.Add(KeyColNoteAlignment)

        ' Makes NoteUniqueID the primary key, which is what lets Rows.Find look notes up by id and
        ' makes a second row with the same id fail to add.
        OutputNotesTable.Constraints.Add("UniqueID", OutputNotesTable.Columns(0), True)
        ' A unique, non-primary constraint over scenario, object type, grid tag, tag, parameter id
        ' and instance, so only one note can exist per cell and scenario; a duplicate fails
        ' Rows.Add and NoteAdd returns -1.
        OutputNotesTable.Constraints.Add("DataID", {OutputNotesTable.Columns(1), OutputNotesTable.Columns(2), OutputNotesTable.Columns(3), OutputNotesTable.Columns(4), OutputNotesTable.Columns(5), OutputNotesTable.Columns(6)}, False)
    End Sub
    ''' <summary>
    ''' Adds the note as a new row and returns its id, or -1 if any step throws, such as a duplicate
    ''' key or a value that cannot be stored in its column.
    ''' </summary>
    Public Function NoteAdd(ByVal Note As OutputNote) As Integer
        Dim Row As DataRow
        Dim retval As Integer
        Dim mid As Integer

        retval = -1
        Try
            Row = OutputNotesTable.NewRow

            ' An id of 0 or more is kept as given; if it already exists, the primary key makes
            ' Rows.Add throw and the result is -1.
            If Note.NoteUniqueID > -1 Then
                'just add the old note, but this should not really happen 
                '(where does the old note come from?????)
            Else
                If OutputNotesTable.Rows.Count > 0 Then
                    ' A new id is one more than the largest in use, so ids 1, 2 and 5 give 6; gaps
                    ' left by deletions are not reused.
                    Note.NoteUniqueID = OutputNotesTable.Compute("Max(NoteUniqueID)", String.Empty) + 1
                Else
                    Note.NoteUniqueID = 1
                End If
            End If
            mid = 0
            Row(mid) = Note.NoteUniqueID

            mid = 1
            Row(mid) = Note.NoteScenario

            mid = 2
            Row(mid) = Note.NoteObjectType

            mid = 3
            Row(mid) = Note.NoteGridTag

            mid = 4
            Row(mid) = Note.NoteTag

            mid = 5
            Row(mid) = Note.NoteParameterID

            mid = 6
            Row(mid) = Note.NoteParameterIDInstance

            mid = 7
            Row(mid) = Note.NoteText

            mid = 8
            ' Colour is stored as an OLE colour integer, which NoteSelect turns back into a Color
            ' with FromOle.
            Row(mid) = ColorTranslator.ToOle(Note.NoteBackColor)

            mid = 9
            Row(mid) = Note.NoteWidth

            mid = 10
            Row(mid) = Note.NoteHeight

            mid = 11
            ' The font is kept as text through FontToString, and NoteSelect rebuilds it with
            ' FontFromString.
            Row(mid) = FontToString(Note.NoteFont)

            mid = 12
            Row(mid) = Note.NoteAlignment

            ' The id is captured before the add, but a failing Rows.Add still returns -1 through
            ' the Catch.
            retval = Row(0) 'NoteUniqueID

            OutputNotesTable.Rows.Add(Row)
            OutputNotesTable.AcceptChanges()

        Catch ex As Exception
            Return -1
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Finds the row by primary key and copies it into a new OutputNote. If the id is absent, the
    ''' row is Nothing and the exception is swallowed, so callers get a default note, or a partly
    ''' filled one if a conversion fails midway.
    ''' </summary>
    Public Function NoteSelect(ByVal NoteUniqueID As Integer) As OutputNote
        Dim FoundRow As DataRow
        Dim retval As New OutputNote

        Try
            FoundRow = OutputNotesTable.Rows.Find(NoteUniqueID)
            retval.NoteUniqueID = FoundRow(0)
            retval.NoteScenario = FoundRow(1).ToString
            retval.NoteObjectType = FoundRow(2)
            retval.NoteGridTag = FoundRow(3)
            retval.NoteTag = FoundRow(4)
            retval.NoteParameterID = FoundRow(5)
            retval.NoteParameterIDInstance = FoundRow(6)
            retval.NoteText = FoundRow(7)
            retval.NoteBackColor = ColorTranslator.FromOle(FoundRow(8))
            retval.NoteWidth = FoundRow(9)
            retval.NoteHeight = FoundRow(10)
            retval.NoteFont = FontFromString(FoundRow(11).ToString)
            retval.NoteAlignment = FoundRow(12)
        Catch ex As Exception
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Overwrites every column except the id of the row whose id matches Note.NoteUniqueID. Returns
    ''' that id, or -1 if the id is not found or a value breaks a column type or the six-column
    ''' unique constraint.
    ''' </summary>
    Public Function NoteUpdate(ByVal Note As OutputNote) As Integer
        Dim FoundRow As DataRow
        Dim retval As Integer

        retval = -1
        Try
            FoundRow = OutputNotesTable.Rows.Find(Note.NoteUniqueID)
            FoundRow(1) = Note.NoteScenario
            FoundRow(2) = Note.NoteObjectType
            FoundRow(3) = Note.NoteGridTag
            FoundRow(4) = Note.NoteTag
            FoundRow(5) = Note.NoteParameterID
            FoundRow(6) = Note.NoteParameterIDInstance
            FoundRow(7) = Note.NoteText
            FoundRow(8) = ColorTranslator.ToOle(Note.NoteBackColor)
            FoundRow(9) = Note.NoteWidth
            FoundRow(10) = Note.NoteHeight
            FoundRow(11) = FontToString(Note.NoteFont)
            FoundRow(12) = Note.NoteAlignment

            retval = FoundRow(0) 'NoteUniqueID

            OutputNotesTable.AcceptChanges()

        Catch ex As Exception
            Return -1
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Removes the row with the given id and returns the id, or -1 if the lookup or removal throws.
    ''' </summary>
    Public Function NoteDelete(ByVal UniqueID As Integer) As Integer
        Dim FoundRow As DataRow
        Dim retval As Integer

        retval = -1
        Try
            FoundRow = OutputNotesTable.Rows.Find(UniqueID)
            OutputNotesTable.Rows.Remove(FoundRow)
            OutputNotesTable.AcceptChanges()
            retval = UniqueID

        Catch ex As Exception
            Return -1
        End Try

        Return retval
    End Function


    ''' <summary>
    ''' Writes the notes section to the caller's open writer and leaves closing the writer to the
    ''' caller. Items are numbered from 1 in table order, matching the "Item n" keys that
    ''' ReadAllOutputNoteData asks for.
    ''' </summary>
    Friend Sub SaveAllOutputNoteData(ByRef StreamWriter As System.IO.StreamWriter)
        Dim Row As DataRow
        Dim index As Integer = 1
        Dim comma As String = ","

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[OUTPUT NOTES]")
        StreamWriter.WriteLine("Version=" & mvarVersion.ToString)
        StreamWriter.WriteLine("NoteCount=" & OutputNotesTable.Rows.Count)

        For Each Row In OutputNotesTable.Rows
            StreamWriter.WriteLine("Item " & index.ToString & "= " & BuildData(Row))
            index += 1
        Next Row
    End Sub

    ''' <summary>
    ''' Joins the 13 column values with commas. The note text (column 7) and font string (column 11)
    ''' have CR, LF and commas replaced by ChrW(20), ChrW(21) and ChrW(22), so each note stays on
    ''' one line with exactly 13 fields. For example, text "A,B" followed by CRLF and "C" is saved
    ''' as A, ChrW(22), B, ChrW(20), ChrW(21), C.
    ''' </summary>
    Friend Function BuildData(ByVal row As DataRow) As String
        Dim retval As String = ""

        retval = retval & row(0)
        retval = retval & comma & row(1)
        retval = retval & comma & row(2)
        retval = retval & comma & row(3)
        retval = retval & comma & row(4)
        retval = retval & comma & row(5)
        retval = retval & comma & row(6)
        retval = retval & comma & row(7).ToString.Replace(vbCr, ChrW(20)).Replace(vbLf, ChrW(21)).Replace(",", ChrW(22))
        retval = retval & comma & row(8) 'color nr
        retval = retval & comma & row(9) 'Width
        retval = retval & comma & row(10) 'Height
        retval = retval & comma & row(11).ToString.Replace(vbCr, ChrW(20)).Replace(vbLf, ChrW(21)).Replace(",", ChrW(22))
        retval = retval & comma & row(12)
        Return retval
    End Function

    ''' <summary>
    ''' In EXE mode, a failing statement is skipped rather than raised. The table is cleared first,
    ''' so loaded notes replace any existing ones. If NoteCount is missing, Items stays 0 and
    ''' nothing is read. Each note goes through NoteAdd, so its id rules and constraints apply, and
    ''' an item that fails to add is dropped.
    ''' </summary>
    Friend Sub ReadAllOutputNoteData(ByRef FileNum As Integer, ByRef ErrLocation As String)

        If EXE_Mode = True Then On Error Resume Next

        Dim Note As OutputNote
        Dim indx As Integer
        Dim ItemName As String
        Dim data As String
        Dim length As Integer
        Dim Items As Integer

        length = 0

        ErrLocation = ""

        OutputNotesTable.Clear()

        ItemName = "Version"
        GetInputLine(ItemName, length, data, ErrLocation)
        If length > 0 Then
            mvarVersion = CInteger(data)
        End If

        ItemName = "NoteCount"
        GetInputLine(ItemName, length, data, ErrLocation)
        If length > 0 Then
            Items = CInteger(data)
        End If

        For indx = 1 To Items
            ItemName = "Item " & indx.ToString
            GetInputLine(ItemName, length, data, ErrLocation)

            If length > 0 Then
                Note = New OutputNote
                Note.ParseData(data)
                NoteAdd(Note)
            End If
        Next indx


        ErrLocation = ""

    End Sub
    ''' <summary>
    ''' Pairs a grid with the display order array used to turn a note's parameter id into the grid
    ''' column that shows it.
    ''' </summary>
    Public Structure GridAndDisplayOrder
        Public Grid As RENVEVIAGrid
        Public Displayorder() As OutputDisplayStruct
    End Structure

    ''' <summary>
    ''' Checks only the first control on each tab page of the general, pipe and junction output
    ''' tabs, and takes it only if it is a RENVEVIAGrid. Dictionary.Add throws if two grids resolve
    ''' to the same object type and tag.
    ''' </summary>
    Friend Sub RefreshOutputGridNotes()
        lstGrids.Clear()

        'Steady state output of general output   
        For Each Tab As RENVEVIATabPage In FORMOutput.TAB_GeneralOutput.TabPages
            If Not Tab.Controls.Count > 0 Then Continue For
            If TypeOf Tab.Controls.Item(0) Is RENVEVIAGrid Then
                AddGridTolistGrids(TryCast(Tab.Controls.Item(0), RENVEVIAGrid))
            End If
        Next
        'Steady state output of Pipe Output
        For Each Tab As RENVEVIATabPage In FORMOutput.TAB_PipeOutput.TabPages
            If Not Tab.Controls.Count > 0 Then Continue For
            If TypeOf Tab.Controls.Item(0) Is RENVEVIAGrid Then
                AddGridTolistGrids(TryCast(Tab.Controls.Item(0), RENVEVIAGrid))
            End If
        Next
        'Steady state output of Junction Output
        For Each Tab As RENVEVIATabPage In FORMOutput.TAB_JunctionOutput.TabPages
            If Not Tab.Controls.Count > 0 Then Continue For
            If TypeOf Tab.Controls.Item(0) Is RENVEVIAGrid Then
                AddGridTolistGrids(TryCast(Tab.Controls.Item(0), RENVEVIAGrid))
            End If
        Next
        SetOutputGridNotes()
    End Sub


    ''' <summary>
    ''' Object type starts as objtypeBoth and stays so when the grid matches no mapping. An untagged
    ''' grid gets its Name as Tag, which changes the grid itself. The display order returned does
    ''' not depend on the mouse position. Concatenating the enum gives its numeric value, so with
    ''' type value 3 and tag "P" the key is "3-P", matching the integer read from NoteObjectType in
    ''' SetOutputGridNotes.
    ''' </summary>
    Public Sub AddGridTolistGrids(grid As RENVEVIAGrid)
        Dim objecttype As objtypesEnum
        Dim griddiplayorder As GridAndDisplayOrder
        objecttype = objtypesEnum.objtypeBoth
        OutputNotesMgr.GetObjectTypeFromGridClick(grid, objecttype)
        griddiplayorder = New GridAndDisplayOrder()

        If grid.Tag Is Nothing Then grid.Tag = grid.Name

        griddiplayorder.Grid = grid
        griddiplayorder.Displayorder = GetParameterIDFromGridClick(grid, objecttype, 1)
        lstGrids.Add(objecttype & "-" & grid.Tag.ToString(), griddiplayorder)
    End Sub
    ''' <summary>
    ''' For each note in the current scenario whose grid was collected, this scans data rows from 1,
    ''' skipping the header. It matches column 0 text, uppercased with X removed, to NoteTag, so
    ''' "x12" becomes "12" and matches tag 12. It then maps the parameter to a column and writes the
    ''' note id into that cell's data. A note whose tag appears on several rows is set on each.
    ''' </summary>
    Friend Sub SetOutputGridNotes()


        For Each row As DataRow In OutputNotesTable.Rows
            ' Left with Grid Nothing when no collected grid has the key, which makes the check
            ' below skip the note.
            Dim q = New GridAndDisplayOrder
            'first check if the scenario is current or bowth
            If GetScenarioNumber(row("NoteScenario")) = False Then Continue For
            If lstGrids.ContainsKey(row("NoteObjectType") & "-" & row("NoteGridTag").ToString()) Then
                q = lstGrids.Item(row("NoteObjectType") & "-" & row("NoteGridTag").ToString)
            End If
            If q.Grid Is Nothing Then Continue For
            ' The cell data is read, its NoteId is changed and the value is written back, so the
            ' change is stored in the grid.
            For i As Integer = 1 To q.Grid.Rows - 1

                Dim strrow = q.Grid.Cell(CellPropertySettings.flexcpText, i, 0).ToString.ToUpper.Replace("X", "")
                If IsNumeric(strrow) Then
                    If strrow = row("NoteTag") Then
                        Dim idx As Integer = GetDisplayindex(row("NoteParameterID"), q.Displayorder)
                        If idx <= -1 Then Continue For
                        ' Shifts one column right when the diagnostic column is shown for pipe
                        ' heat transfer and pump summary grids, the same offset objColumn applies
                        ' in GetParameterIDFromGridClick.
                        If OutputData.ShowResultsDiagCol = 1 AndAlso (CInt(row("NoteObjectType")) = objtypesEnum.objtypePipeHTOutput OrElse CInt(row("NoteObjectType")) = objtypesEnum.objtypePumpSummary) Then idx += 1
                        Dim cl = CType(q.Grid.Cell(CellPropertySettings.flexcpData, i, idx), RENVEVIAGrid.RENVEVIACellDataStruct)
                        cl.NoteId = CInt(row("NoteUniqueID"))
                        q.Grid.Cell(CellPropertySettings.flexcpData, i, idx) = cl
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' An empty scenario applies to every scenario. A numeric one applies only when it equals
    ''' ScenarioMgr.CurrentNumber, so "2" is true only in scenario 2. Any other text is false.
    ''' </summary>
    Friend Function GetScenarioNumber(Scenarios As String) As Boolean
        If Scenarios = "" Then Return True
        If IsNumeric(Scenarios) Then
            If CInt(Scenarios) = ScenarioMgr.CurrentNumber Then
                Return True
            End If
        End If
        Return False


    End Function
    ''' <summary>
    ''' Linear search returning the GridColumn of the first entry with that ParamID, or -1 when the
    ''' array is Nothing or holds no match. Unlike GetParameterIDFromGridClick, it includes entry 0.
    ''' </summary>
    Public Function GetDisplayindex(ParameterId As Integer, Displayorder() As OutputDisplayStruct) As Integer
        If Displayorder Is Nothing Then Return -1
        For i As Integer = 0 To Displayorder.Length - 1
            If ParameterId = Displayorder(i).ParamID Then Return Displayorder(i).GridColumn
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Three grids are identified by name first; all others by comparing Tag against the output
    ''' form's tag constants, where the first matching Case wins. Tags that Exit Sub, or that match
    ''' nothing, leave ObjectType as the caller passed it.
    ''' </summary>
    Friend Sub GetObjectTypeFromGridClick(ByRef Grid As RENVEVIAGrid, ByRef ObjectType As objtypesEnum)
        If Grid.Name = "GRD_GSCGoals" Then
            ObjectType = objtypesEnum.objtypeGSCGoal
            Exit Sub
        ElseIf Grid.Name = "GRD_GSCVariables" Then
            ObjectType = objtypesEnum.objtypeGSCVariable
            Exit Sub
        ElseIf Grid.Name = "GRD_CostReport" Then
            ObjectType = objtypesEnum.objtypeCostReport
            Exit Sub
        End If

        Select Case Grid.Tag
            Case FORMOutput.GridTagPipe
                ObjectType = objtypesEnum.objtypePipe
            Case FORMOutput.GridTagPipeTransient
                ObjectType = objtypesEnum.objtypePipeTransient
            Case FORMOutput.GridTagJctTransient
                ObjectType = objtypesEnum.objtypeJctTransient
            Case FORMOutput.GridTagPipeHeatTransfer
                ObjectType = objtypesEnum.objtypePipeHTOutput
            Case FORMOutput.GridTagForceSummary
                Exit Sub
            Case FORMOutput.GridTagPipeSlurry
                ObjectType = objtypesEnum.objtypeSlurryOutput
            Case FORMOutput.GridTagPipeSlurryTransient
                ObjectType = objtypesEnum.objtypeSlurryTransient
            Case FORMOutput.GridTagPipeMaxMinSummary
                ObjectType = objtypesEnum.objtypePipeTransientMaxMin
            Case FORMOutput.GridTagPipeInternal
                ObjectType = objtypesEnum.objtypePipeInternal
            Case FORMOutput.GridTagPipeOptimization
                ObjectType = objtypesEnum.objtypeSizingSizingTable
            Case FORMOutput.GridTagPipeConstraints
                ObjectType = objtypesEnum.objtypeSizingPipeDesignReq
            Case FORMOutput.GridTagPipeDatabaseSource
                Exit Sub
            Case FORMOutput.GridTagJctOptimization
                Exit Sub
            Case FORMOutput.GridTagJctConstraints(0)
                ObjectType = objtypesEnum.objtypeSizingJctDesignReq
            Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.PUMP)
                ObjectType = objtypesEnum.objtypeSizingPumpDesignReq
            Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.CONTROL_VALVE)
                ObjectType = objtypesEnum.objtypeSizingControlValveDesignReq
            Case FORMOutput.GridTagJctDatabaseSource
                Exit Sub
            Case FORMOutput.GridTagJct
                ObjectType = objtypesEnum.objtypeJct
            Case Else
                ' Any of the 29 junction tags maps to objtypeJct. The summary search below runs
                ' only if ObjectType is still objtypeBoth, so callers must pass objtypeBoth in.
                For i As Integer = 1 To 29
                    If FORMOutput.GridTagJctAll(i) <> Grid.Tag Then Continue For

                    ObjectType = objtypesEnum.objtypeJct
                    Exit For
                Next

                If ObjectType = objtypesEnum.objtypeBoth Then
                    ' Summary tags alternate by index: odd 1 to 7 are summaries and even 2 to 8
                    ' are transient grids for pump, valve, heat exchanger and tank; tags 9 to 11
                    ' set nothing.
                    For i As Integer = 1 To 11
                        If FORMOutput.GridTagSummary(i) <> Grid.Tag Then Continue For
                        Select Case i
                            Case 1
                                ObjectType = objtypesEnum.objtypePumpSummary
                            Case 3
                                ObjectType = objtypesEnum.objtypeValveSummary
                            Case 5
                                ObjectType = objtypesEnum.objtypeHexSummary
                            Case 7
                                ObjectType = objtypesEnum.objtypeTankSummary
                            Case 2
                                ObjectType = objtypesEnum.objtypePumpTransient
                            Case 4
                                ObjectType = objtypesEnum.objtypeValveTransient
                            Case 6
                                ObjectType = objtypesEnum.objtypeHexTransient
                            Case 8
                                ObjectType = objtypesEnum.objtypeTankTransient
                        End Select
                    Next
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Picks the display order and parameter list for the object type and returns that display
    ''' order, which is Nothing for the GSC and sizing design requirement types. ParameterID is set
    ''' from the clicked cell; mapped types compare against MouseDownCol, and GSC goals and
    ''' variables use MouseDownRow. Pipe heat transfer and pump summary set objColumn to 1 when the
    ''' diagnostic column is shown, since that column pushes the others right.
    ''' </summary>
    Friend Function GetParameterIDFromGridClick(ByRef QuickGrid As RENVEVIAGrid, ByRef ObjectType As objtypesEnum, ByRef ParameterID As Integer) As OutputDisplayStruct()
        'Use this to set the display order
        Dim DisplayOrder() As OutputDisplayStruct
        Dim StructIndex As Integer
        Dim Params() As OutputParameter

        'GSC Variables
        Dim Row As Integer
        Dim Units As String
        Dim UnitsMultiplier As Single
        Dim PipeIndex As Integer = 0
        Dim JunctionIndex As Integer
        Dim objColumn = 0
        Select Case ObjectType
            Case objtypesEnum.objtypePipe
                DisplayOrder = OutputData.DisplayOrderPipe
                Params = PipeOutputParams
            Case objtypesEnum.objtypePipeHTOutput
                DisplayOrder = OutputData.DisplayOrderPipeHT
                Params = PipeHTOutputParams
                If OutputData.ShowResultsDiagCol = 1 Then
                    objColumn = 1
                End If
            Case objtypesEnum.objtypePipeInternal
                DisplayOrder = OutputData.DisplayOrderPipeInternal
                Params = PipeInternalParams
            Case objtypesEnum.objtypeJct
                DisplayOrder = OutputData.DisplayOrderJct
                Params = JctOutputParams
            Case objtypesEnum.objtypePumpSummary
                DisplayOrder = OutputData.DisplayOrderPumpSum
                Params = PumpSumOutputParams
                If OutputData.ShowResultsDiagCol = 1 Then
                    objColumn = 1
                End If
            Case objtypesEnum.objtypeValveSummary
                DisplayOrder = OutputData.DisplayOrderValveSum
                Params = ValveSumOutputParams
            Case objtypesEnum.objtypeHexSummary
                DisplayOrder = OutputData.DisplayOrderHexSum
                Params = HexSumOutputParams
            Case objtypesEnum.objtypeTankSummary
                DisplayOrder = OutputData.DisplayOrderTankSum
                Params = TankSumOutputParams

            Case objtypesEnum.objtypeGSCGoal

                Row = QuickGrid.MouseDownRow
                ' Row 0 is the header, so a click there returns Nothing without setting
                ' ParameterID.
                If Row = 0 Then Exit Function
                Units = GSCManager.GoalObj(Row).GoalValueUnits
                ParameterID = GSCManager.GoalObj(Row).ParameterType


            Case objtypesEnum.objtypeGSCVariable
                Row = QuickGrid.MouseDownRow
                If Row = 0 Then Exit Function
                ParameterID = GSCManager.VariableObj(Row).ParameterType

                Dim varObjType As Integer
                varObjType = GSCManager.VariableObj(Row).ObjectType
                ' Object type 0 marks a pipe variable; any other value is treated as a junction,
                ' and its units come from the matching pipe or junction object.
                If varObjType = 0 Then
                    PipeIndex = PipeIndexFromTag(GSCManager.VariableObj(Row).ObjectTag)
                    PipeObj(PipeIndex).GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterID, Units, UnitsMultiplier)
                Else
                    JunctionIndex = JctIndexFromTag(GSCManager.VariableObj(Row).ObjectTag)
                    JctObj(JunctionIndex).GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterID, Units, UnitsMultiplier)
                End If

            Case objtypesEnum.objtypeCostReport
                DisplayOrder = OutputData.DisplayOrderCostReport
                Params = CostReportOutputParams


            Case ObjtypesEnum.objtypeSizingPipeDesignReq, ObjtypesEnum.objtypeSizingJctDesignReq _
                , ObjtypesEnum.objtypeSizingPumpDesignReq, ObjtypesEnum.objtypeSizingControlValveDesignReq
                'There is no output total for this tables fill *ParameterID* with Zero
                ParameterID = 0
                Params = CostReportOutputParams	'This is just to fill it, will not be used.
            Case ObjtypesEnum.objtypeSizingSizingTable
                DisplayOrder = OutputData.DisplayOrderPipeOpt
                Params = PipeOptOutputParams
        End Select

        ' GSC, cost report and sizing table grids skip the column search. For the others, a
        ' Nothing display order ends the function with Nothing.
        Select Case ObjectType
            Case objtypesEnum.objtypeGSCGoal, objtypesEnum.objtypeGSCVariable, objtypesEnum.objtypeCostReport _
                 , ObjtypesEnum.objtypeSizingSizingTable
            Case Else
                If DisplayOrder Is Nothing Then Exit Function
                ' Entry 0 is skipped. The first entry whose GridColumn plus objColumn equals the
                ' clicked column gives ParameterID, and later entries are not checked.
                For StructIndex = 1 To DisplayOrder.Length - 1
                    Dim CurrentStruct As OutputDisplayStruct
                    CurrentStruct = DisplayOrder(StructIndex)
                    Dim GridColLeft As Integer = Int32.MinValue
                    If ObjectType <> objtypesEnum.objtypePipeTransientMaxMin Then
                        GridColLeft = QuickGrid.MouseDownCol
                    Else
                        ' In a max/min grid, an entry with nonzero TransMaxMinGridCol covers
                        ' clicked columns from that value up to, but not including, the next
                        ' positive value found after it, or to Int32.MaxValue when that search
                        ' ends on 0. With values 3, 0 and 6, the first entry covers columns 3 to
                        ' 5.
                        Dim GridColRight As Integer
                        If Not DisplayOrder(StructIndex).TransMaxMinGridCol = 0 Then
                            GridColRight = Int32.MinValue
                            Dim p = StructIndex + 1
                            Do While Not p = DisplayOrder.Length
                                If GridColRight > 0 Then
                                    Exit Do
                                End If
                                GridColRight = DisplayOrder(p).TransMaxMinGridCol
                                p += 1
                            Loop
                            If GridColRight = 0 Then
                                GridColRight = Int32.MaxValue
                            End If
                            If QuickGrid.MouseDownCol >= CurrentStruct.TransMaxMinGridCol And QuickGrid.MouseDownCol < GridColRight Then
                                GridColLeft = CurrentStruct.GridColumn
                            End If
                        End If
                    End If
                    If CurrentStruct.GridColumn + objColumn = GridColLeft Then 'Got the column
                        ParameterID = CurrentStruct.ParamID
                        Exit For
                    End If
                Next StructIndex

                For Each Param As OutputParameter In Params
                    If Param Is Nothing Then Continue For
                    If Not Param.ID = ParameterID Then Continue For
                    Exit For
                Next
        End Select
        Return DisplayOrder
    End Function
End Class
