' Edits an energy cost library: a grid of named cost items plus a set of scale tables, each shown
' as a grid of x and y values, all held in a CostMgr in CostDB. Opening reads a text file whose
' first line is the description and whose [GENERAL] section must give DatabaseType 5, then CostDB
' reads the cost items and scale tables, which fill the cost grid and the table list. Saving
' checks the grid with DataOK and copies its rows into CostDB with TransferEnergyCosts. It then
' flushes pending scale-grid edits with UpdateScaleTable, writes the header and lets CostDB print
' the items and tables. CostDBSaved records unsaved edits and is read right after CloseFile or a
' save call to decide whether to go on. ScaleTableGridChanged and ActiveScaleTable tie the scale
' grid to one table in CostDB, so pending edits must be flushed before another table is shown or
' the file is written.
Option Strict Off
Option Explicit On
Partial Friend Class DBCreate_EnergyCost_Form
	Inherits System.Windows.Forms.Form
	'
	' This form contains the materials for creating a new energy cost database file.
	
	Private CostDBSaved As Boolean
	''' <summary>
	''' True once a library has been created or opened; New, Open and Open Any use it to decide
	''' whether CloseFile must run first.
	''' </summary>
	Private CostDBLoaded As Boolean
	''' <summary>
	''' True for a library opened from a file or connected after saving. Save then skips the
	''' duplicate-description check.
	''' </summary>
	Private CostDBFromFile As Boolean
	''' <summary>
	''' Set when a cost row is added and after each successful write. While it is False, a save
	''' first calls ClearOutputWindows and stops if that reports a change, and CloseFile clears
	''' output windows only when it is True.
	''' </summary>
	Private DataChangedFlag As Boolean
	
	''' <summary>
	''' Path the library was read from or last written to; BTN_New sets it to "None", and the save
	''' routines prompt for a path when EmptyString reports it blank.
	''' </summary>
	Private CostDBFilename As String
	''' <summary>
	''' Replaced by a fresh CostMgr on New and on each open; the cost grid is only copied into it at
	''' save time, while scale-table data is pushed into it by UpdateScaleTable.
	''' </summary>
	Private CostDB As CostMgr
	
	Private ColOnFocus As Integer
	Private RowOnFocus As Integer
	
	''' <summary>
	''' True while GRD_ScaleTable holds edits not yet copied into CostDB; UpdateScaleTable copies
	''' them and clears it, and CloseFile treats it as unsaved work.
	''' </summary>
	Private ScaleTableGridChanged As Boolean
	''' <summary>
	''' CostMgr index of the table shown in GRD_ScaleTable, or 0 when none is active, in which case
	''' UpdateScaleTable does nothing.
	''' </summary>
	Private ActiveScaleTable As Integer

    ''' <summary>
    ''' Text shown in the Cost Per column; TransferEnergyCosts, BeforeEdit and ComboCloseUp compare
    ''' against these exact strings, so they must match the "Energy|Time" combo list.
    ''' </summary>
    Private Const PerEnergyConst As String = "Energy"
	Private Const PerTimeConst As String = "Time"
	''' <summary>
	''' Shown in the scale-table column for a row with no table; TransferEnergyCosts maps it to
	''' "None" for CostDB, and LoadEnergyCostGrid maps "None" back to it.
	''' </summary>
	Private Const NullConstant As String = "(None)"
	
	''' <summary>
	''' Column indexes of GRD_EnergyCosts; grdcolMax is 7, the same index as grdcolTimeUnits, the
	''' last column, which is why the duplicate routine loops columns 0 to 7.
	''' </summary>
	Private Enum grdcolEnum
		grdcolName
		grdcolCostValue
		grdcolCostPerType
		grdcolCostPerUnits
		grdcolScaleTable
		grdcolStart
		grdcolStop
		grdcolTimeUnits
		grdcolMax = 7
	End Enum
	
	''' <summary>
	''' Offers to save pending edits, then resets the scale-table view. Cancel returns with
	''' CostDBSaved still False, so the caller stops; No marks the library saved and returns at
	''' once; Yes runs the save. Only after a successful save are indexes rebuilt, output windows
	''' cleared when DataChangedFlag is set, and the scale-table list and grid cleared.
	''' </summary>
	Private Sub CloseFile()
		
		' A pending scale-grid edit counts as unsaved even when CostDBSaved was already True.
		If ScaleTableGridChanged Then CostDBSaved = False
		
		If Not CostDBSaved Then
			Select Case ShowMessage("The Cost library has been modified. Do you want to save it?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, Me)
				Case System.Windows.Forms.DialogResult.Cancel
					Exit Sub
				Case System.Windows.Forms.DialogResult.No
					CostDBSaved = True
					Exit Sub
				Case Else
					' Reached for Yes; the Save handler is called directly so its validation and
					' file dialog apply here too.
					Call BTN_Save_Click(BTN_Save, New System.EventArgs())
			End Select
			' The Save handler leaves CostDBSaved False when validation fails or its file dialog
			' is cancelled, so the cleanup below is skipped.
			If CostDBSaved = False Then Exit Sub
		End If
		
		Call RebuildIndexes()
		If DataChangedFlag Then
			Call ClearOutputWindows(False, True, False, False, True)
		End If
		Call ClearScaleTableInfo()
		
	End Sub
	
	''' <summary>
	''' Checks each data row of the cost grid in order, shows a message for the first problem found
	''' and returns False; True means every row passed. A row needs a name, unique among earlier
	''' rows when trimmed and upper-cased, and a positive numeric cost. Start and stop must be both
	''' blank or both numeric with start not after stop. For example rows "Peak" and " peak " fail
	''' on the second row.
	''' </summary>
	Private Function DataOK() As Boolean
		
        If EXE_Mode Then
            On Error Resume Next
        End If
		
		Dim rowI As Integer
		Dim colI As Integer
		Dim StartString As String
		Dim EndString As String
		Dim tempSingle As Single
		Dim ErrString As String
				
		DataOK = True
		
		With GRD_EnergyCosts
			
            For rowI = 1 To .Rows - 1

                ' Column 0 is grdcolName.
                If String.IsNullOrEmpty(.get_TextMatrix(rowI, 0)) Then
                    ErrString = "Please give each energy cost item a name."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If

                'Check for unique names
                For colI = rowI - 1 To 1 Step -1
                    ' Only earlier rows are compared, so each pair is checked once and row 1 is
                    ' compared with nothing.
                    If .get_TextMatrix(rowI, 0).Trim.ToUpper = .get_TextMatrix(colI, 0).Trim.ToUpper Then
                        ErrString = "The names of the cost items must be unique."
                        Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                        DataOK = False
                        Exit Function
                    End If
                Next colI

                If Not Single.TryParse(.get_TextMatrix(rowI, grdcolEnum.grdcolCostValue), tempSingle) Then
                    ErrString = "The cost value must be a number."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If
                ' TryParse above lets "0" through; this rejects zero and negative costs.
                If CSingle(.get_TextMatrix(rowI, grdcolEnum.grdcolCostValue)) <= 0 Then
                    ErrString = "The cost value must be positive."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If

                StartString = .get_TextMatrix(rowI, grdcolEnum.grdcolStart)
                EndString = .get_TextMatrix(rowI, grdcolEnum.grdcolStop)
                ' Both blank means the item has no time window, so the time checks are skipped for
                ' this row.
                If String.IsNullOrEmpty(StartString) And String.IsNullOrEmpty(EndString) Then
                    Continue For
                ElseIf String.IsNullOrEmpty(StartString) And Not String.IsNullOrEmpty(EndString) Then
                    ErrString = "Please enter a starting time."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                ElseIf Not String.IsNullOrEmpty(StartString) And String.IsNullOrEmpty(EndString) Then
                    ErrString = "Please enter an ending time."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If

                If Not Single.TryParse(StartString, tempSingle) Then
                    ErrString = "The start time must be a number."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If

                If Not Single.TryParse(EndString, tempSingle) Then
                    ErrString = "The stop time must be a number."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If
                ' Equal times pass, for example start 8 and stop 8, while start 9 and stop 8
                ' fails.
                If CSingle(StartString) > CSingle(EndString) Then
                    ErrString = "The stop time must be later than the start time."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    DataOK = False
                    Exit Function
                End If
            Next rowI

		End With
		
	End Function
	
	''' <summary>
	''' Appends one grid row per cost item in CostDB, creating each row through
	''' BTN_NewCostItem_Click so it gets the default cell data and colours, then overwrites the
	''' texts from the item. Because of that call, loading also sets CostDBSaved to False and
	''' DataChangedFlag to True for every item added.
	''' </summary>
	Friend Sub LoadEnergyCostGrid()
        If EXE_Mode Then
            On Error Resume Next
        End If

		Dim itemI As Integer
		Dim rowI As Integer
		
		With CostDB
            ' CostDB items are numbered from 1 to NumberOfCostItems; with zero items no rows are
            ' added.
            For itemI = 1 To .NumberOfCostItems
                Call BTN_NewCostItem_Click(BTN_NewCostItem, New System.EventArgs())
                With GRD_EnergyCosts
                    rowI = .Rows - 1
                    .set_TextMatrix(rowI, grdcolEnum.grdcolName, CostDB.CostItem(itemI).Name)
                    .set_TextMatrix(rowI, grdcolEnum.grdcolCostValue, ToSTR(CostDB.CostItem(itemI).CostValue))

                    ' A CostPer value matching neither case keeps the Energy text the new row was
                    ' given.
                    Select Case CostDB.CostItem(itemI).CostPer
                        Case costperEnum.costperEnergy
                            .set_TextMatrix(rowI, grdcolEnum.grdcolCostPerType, PerEnergyConst)
                        Case costperEnum.costperTime
                            .set_TextMatrix(rowI, grdcolEnum.grdcolCostPerType, PerTimeConst)
                    End Select

                    .set_TextMatrix(rowI, grdcolEnum.grdcolCostPerUnits, CostDB.CostItem(itemI).DependentUnits)

                    ' A negative time, such as the -9999 TransferEnergyCosts stores for a blank
                    ' cell, is shown as blank, which DataOK accepts only when both times are
                    ' blank.
                    If CostDB.CostItem(itemI).StartTime >= 0 Then
                        .set_TextMatrix(rowI, grdcolEnum.grdcolStart, ToSTR(CostDB.CostItem(itemI).StartTime))
                    Else
                        .set_TextMatrix(rowI, grdcolEnum.grdcolStart, "")
                    End If

                    If CostDB.CostItem(itemI).StopTime >= 0 Then
                        .set_TextMatrix(rowI, grdcolEnum.grdcolStop, ToSTR(CostDB.CostItem(itemI).StopTime))
                    Else
                        .set_TextMatrix(rowI, grdcolEnum.grdcolStop, "")
                    End If

                    .set_TextMatrix(rowI, grdcolEnum.grdcolTimeUnits, CostDB.CostItem(itemI).Dependent2Units)
                    ' "None" is CostDB's marker for no table and is shown as NullConstant so the
                    ' cell matches the combo text.
                    If CostDB.CostItem(itemI).TimeScaleTable <> "None" Then
                        .set_TextMatrix(rowI, grdcolEnum.grdcolScaleTable, CostDB.CostItem(itemI).TimeScaleTable)
                    Else
                        .set_TextMatrix(rowI, grdcolEnum.grdcolScaleTable, NullConstant)
                    End If
                End With
            Next itemI
		End With
		GRD_EnergyCosts.AutoSizeCols(20)
	End Sub
	
	''' <summary>
	''' Empties the cost grid down to its header row and writes the column titles. The cost-value
	''' title includes the monetary unit currently in CMB_MonetaryUnit, so it reflects whatever unit
	''' the combo holds at the moment of the call.
	''' </summary>
	Private Sub SetupCostGrid()
        If EXE_Mode Then
            On Error Resume Next
        End If

		Dim colI As Integer
		
		With GRD_EnergyCosts
			.Clear()
			.Rows = 1
			.set_TextMatrix(0, grdcolEnum.grdcolName, "Item Name")
			.set_TextMatrix(0, grdcolEnum.grdcolCostValue, "Cost Value" & vbCrLf & AddParen(CMB_MonetaryUnit.Text))
			.set_TextMatrix(0, grdcolEnum.grdcolCostPerType, "Cost" & vbCrLf & "Per")
			.set_TextMatrix(0, grdcolEnum.grdcolCostPerUnits, "Cost Per" & vbCrLf & "Units")
			.set_TextMatrix(0, grdcolEnum.grdcolStart, "Start" & vbCrLf & "Time")
			.set_TextMatrix(0, grdcolEnum.grdcolStop, "Stop" & vbCrLf & "Time")
			.set_TextMatrix(0, grdcolEnum.grdcolTimeUnits, "Start/Stop" & vbCrLf & "Time Units")
			.set_TextMatrix(0, grdcolEnum.grdcolScaleTable, "Cost Scaling" & vbCrLf & "Table")
			
			' Header cells of every column are centred at the bottom so the two-line titles line
			' up.
			For colI = 0 To .Cols - 1
				.set_FixedAlignment(colI, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
			Next colI
			.AutoSizeCols(20)
		End With
		
	End Sub
	
	''' <summary>
	''' Empties group 1 of CostDB and re-adds one energy cost per grid row, in row order. It relies
	''' on DataOK having passed, since costs and non-blank times go through CSingle unchecked. Blank
	''' start or stop becomes -9999, and NullConstant in the table column becomes table "None" with
	''' Optional2Data 0; any other text is passed as the table name with Optional2Data 1.
	''' </summary>
	Private Sub TransferEnergyCosts(ByRef DBFilename As String, ByRef DBFileDesc As String)
		
        If EXE_Mode Then
            On Error Resume Next
        End If
		
		Dim Name As String
		
		Dim Value As Single
		Dim CostPer As costperEnum
		Dim CostPerUnits As String
		Dim StartTime As Single
		Dim StopTime As Single
		Dim TimeUnits As String
		Dim Optional2 As String
		Dim Optional2Data As Integer
		
		Dim UnitString As String
		Dim RowI As Integer
		Dim ColOffset As Integer
		Dim RetValue As Integer
		Dim DefaultOptional2 As Integer
		
		'Clear all Cost items
		With CostDB
			'Get rid of all existing costitems
			Call .RemoveAllCostItemsFromGroup(1)
			
			'Get monetary unit for cost file
			UnitString = CMB_MonetaryUnit.Text
			
			'Transfer the entries in the energy-cost grid to the cost manager
			
			With GRD_EnergyCosts
                For RowI = 1 To .Rows - 1

                    ' Reset for each row, then raised by 700 for Energy, giving 10090710, or by
                    ' 200 for Time, giving 10090210; any other text leaves 10090010 and leaves
                    ' CostPer as it was.
                    ColOffset = 10090010

                    ' Trimmed so the stored name matches the trimmed comparison DataOK used for
                    ' uniqueness.
                    Name = .get_TextMatrix(RowI, grdcolEnum.grdcolName).Trim

                    Value = CSingle(.get_TextMatrix(RowI, grdcolEnum.grdcolCostValue))

                    Select Case .get_TextMatrix(RowI, grdcolEnum.grdcolCostPerType)
                        Case PerEnergyConst
                            CostPer = costperEnum.costperEnergy
                            ColOffset = ColOffset + 700
                        Case PerTimeConst
                            CostPer = costperEnum.costperTime
                            ColOffset = ColOffset + 200
                    End Select

                    CostPerUnits = .get_TextMatrix(RowI, grdcolEnum.grdcolCostPerUnits)

                    If String.IsNullOrEmpty(.get_TextMatrix(RowI, grdcolEnum.grdcolStart)) Then
                        StartTime = -9999
                    Else
                        StartTime = CSingle(.get_TextMatrix(RowI, grdcolEnum.grdcolStart))
                    End If

                    If String.IsNullOrEmpty(.get_TextMatrix(RowI, grdcolEnum.grdcolStop)) Then
                        StopTime = -9999
                    Else
                        StopTime = CSingle(.get_TextMatrix(RowI, grdcolEnum.grdcolStop))
                    End If

                    TimeUnits = .get_TextMatrix(RowI, grdcolEnum.grdcolTimeUnits)
                    If .get_TextMatrix(RowI, grdcolEnum.grdcolScaleTable) = NullConstant Then
                        Optional2 = "None"
                        Optional2Data = 0
                    Else
                        Optional2 = .get_TextMatrix(RowI, grdcolEnum.grdcolScaleTable)
                        Optional2Data = 1
                    End If

                    DefaultOptional2 = 1

                    ' Passes the row's values with the file name and description; the literal
                    ' arguments are passed to AddEnergyCost as written.
                    RetValue = CostDB.AddEnergyCost(DBFilename, 8, DefaultOptional2, DBFileDesc, Name, ColOffset, UnitString, _
                        CostPerUnits, TimeUnits, Optional2Data, Value, StartTime, _
                        StopTime, "None", Optional2)
                Next RowI
			End With
			
		End With
		
	End Sub
	
	
	''' <summary>
	''' Asks for a new table name until one is non-blank, valid and unused, or the user cancels,
	''' which ends the handler with nothing added. It then creates an empty time-based multiplier
	''' table in CostDB, appends a selected item for it to the list and runs the list click handler
	''' to show it in the grid.
	''' </summary>
	Private Sub BTN_AddScaleTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddScaleTable.Click
		
		Dim newName As String
		Dim newScaleTableType As scaletableEnum
		Dim newTableFormat As tableUsageEnum
		Dim TableOK As Boolean
		Dim NewTableData As RawDataSet
		
		Dim ScaleTableIndex, newScaleTableindex As Integer
		Dim TypeFormatArray(2) As Integer
		
        If EXE_Mode Then
            On Error Resume Next
        End If
		
		If CostDB Is Nothing Then Exit Sub
		
		' Pending edits belong to the table currently shown, so they are flushed before the list
		' selection and grid change.
		If ScaleTableGridChanged Then Call UpdateScaleTable()
		
		Do 
			
			' A new dialog is built on each pass of the loop, so a rejected name simply reopens
			' the prompt.
			Dim NewTable As New General_Textbox_Form
			With NewTable
				.Text = "Energy Cost Scale Table"
				.LBL_Header.Text = "New Table &Name:"
			End With
			
			NewTable.ShowDialog(Me)
			If NewTable.DialogResult = System.Windows.Forms.DialogResult.OK Then
				'Go ahead
			Else
				Exit Sub
			End If
			
			newName = NewTable.TXT_Name.Text.Trim
			newScaleTableType = scaletableEnum.scaletableTime
			newTableFormat = tableUsageEnum.TableUsageMultiplier
			
			'Check to see if the table name is valid
			If Not String.IsNullOrEmpty(newName) Then
				' The lookup runs only for a non-blank name; an index above 0 means a table of
				' that name exists.
				ScaleTableIndex = CostDB.GetScaleTableIndex("", newName)
			End If
			If String.IsNullOrEmpty(newName) Then 
				Call ShowMessage("You did not enter a name for the table. Please enter a name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
				TableOK = False
			ElseIf EmptyString(newName) Then 
				Call ShowMessage("Invalid name. Please enter a different name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
				TableOK = False
			ElseIf ScaleTableIndex > 0 Then 
				Call ShowMessage("That name already exists. Please enter a different name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
				TableOK = False
			Else 
				TableOK = True
			End If
		Loop While Not TableOK 
		
		'Setup blank scale table
		TypeFormatArray(1) = 0
		TypeFormatArray(2) = 0
		NewTableData = New RawDataSet
		
		newScaleTableindex = CostDB.AddUpdateScaleTable("", newName, newScaleTableType, newTableFormat, NewTableData, TypeFormatArray)
		
		'Show the new scale table in the list view
		With LVW_ScaleTables
			.SelectedItems.Clear()
			Dim newItem As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem()
			With newItem
				.Text = newName
				' Tag keeps the table type, which CMB_ScaleTableUnits_SelectedIndexChanged reads
				' to build the x-column title.
				.Tag = newScaleTableType
				.SubItems.Add(CostDB.TableTypeText(newScaleTableType))
				.SubItems.Add(CostDB.TableFormatText(newTableFormat))
				.Selected = True
			End With
			.Items.Add(newItem)
		End With
		
		'Redisplay highlighted scale table
		LVW_ScaleTables_Click(LVW_ScaleTables, New System.EventArgs())
		LVW_ScaleTables.Focus()
		' Set after the click handler, which clears the flag, so the new table still counts as an
		' unsaved change and CloseFile will prompt.
		ScaleTableGridChanged = True
		
	End Sub
	
	''' <summary>
	''' Empties the table list, and with no items SetupScaleTable hides the scale grid and its unit
	''' controls. Pending grid edits are dropped by clearing the flag rather than being flushed.
	''' </summary>
	Friend Sub ClearScaleTableInfo()
		
        If EXE_Mode Then
            On Error Resume Next
        End If

		LVW_ScaleTables.Items.Clear()
		Call SetupScaleTable()
		ScaleTableGridChanged = False
		
	End Sub

    ''' <summary>
    ''' Rebuilds the active table's data from GRD_ScaleTable and passes it to CostDB under the
    ''' table's existing name, type and format. Column 0 holds row numbers, column 1 the x values
    ''' and columns 2 onward one y group each. Rows with a blank x cell are skipped, a blank y cell
    ''' becomes GetSpecialOutputFlags(3), and the flag is cleared at the end.
    ''' </summary>
    Private Sub UpdateScaleTable()

        Dim colI, rowI As Integer
        Dim xValue, YValue As Single
        Dim TempArray(2) As Integer
        Dim tempIndex As Integer
        Dim AddResult As Integer
        Dim ScaleTableName As String
        Dim ScaleTableType As scaletableEnum
        Dim ScaleTableFormat As tableUsageEnum
        Dim NewTableData As RawDataSet
        Dim XYIndex, ThisXYIndex, GridCol As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        If ActiveScaleTable = 0 Then Exit Sub

        NewTableData = New RawDataSet

        With GRD_ScaleTable

            'Reset num of GridCols
            GridCol = 1
            ' Finds the number of y groups by scanning columns right to left for the last one
            ' holding any numeric cell. With Cols 4 and a number in column 3, GridCol becomes 2;
            ' if only column 2 has numbers, or none do, it stays 1.
            For colI = .Cols - 1 To 2 Step -1
                For tempIndex = 1 To .Rows - 1
                    If IsNumeric(.get_TextMatrix(tempIndex, colI)) Then
                        GridCol = colI - 1
                        Exit For
                    End If
                Next tempIndex
                ' Column 2 found numeric leaves GridCol at 1, so the scan just runs to its end in
                ' that case.
                If GridCol > 1 Then Exit For
            Next colI

            With NewTableData
                .ClearAllXYData()

                'Reset num of YGroups
                .ResetNumYGroups(GridCol)
                .XUnits = CMB_ScaleTableUnits.Text
                ' Only the first y group is given units.
                .YUnits(1) = "Decimal"
            End With

            For rowI = 1 To .Rows - 1
                'Don't take row if the x-column is empty
                If Not String.IsNullOrEmpty(.get_TextMatrix(rowI, 1)) Then

                    'Get the x value
                    xValue = CSingle(.get_TextMatrix(rowI, 1))

                    'Get the y values
                    For colI = 2 To GridCol + 1
                        If String.IsNullOrEmpty(.get_TextMatrix(rowI, colI)) Then
                            YValue = GetSpecialOutputFlags(3)
                        Else
                            YValue = CSingle(.get_TextMatrix(rowI, colI))
                        End If

                        ' Grid column c feeds y group c - 1; the first y of a row is added with
                        ' group 1 and -2 and its returned index links the row's later groups, for
                        ' example column 3 to group 2 at that index.
                        If colI = 2 Then
                            XYIndex = NewTableData.AddXYData(xValue, YValue, 1, -2)
                        Else
                            ThisXYIndex = NewTableData.AddXYData(xValue, YValue, colI - 1, XYIndex)
                        End If
                    Next colI

                End If
            Next rowI

        End With

        ' Type and format are read back from CostDB so the replacement differs only in its data
        ' and x units.
        ScaleTableName = CostDB.GetScaleTableName(ActiveScaleTable)
        ScaleTableType = CostDB.GetScaleTableType(ActiveScaleTable)
        ScaleTableFormat = CostDB.GetScaleTableFormat(ActiveScaleTable)
        TempArray(1) = 0
        TempArray(2) = 0

        'Update the scale table
        AddResult = CostDB.AddUpdateScaleTable("", ScaleTableName, ScaleTableType, ScaleTableFormat, NewTableData, TempArray)

        ' The library now differs from the file even if nothing else changed.
        CostDBSaved = False

        ScaleTableGridChanged = False

    End Sub

    ''' <summary>
    ''' Closes the form only when CloseFile leaves CostDBSaved True, so Cancel or a failed save
    ''' keeps it open.
    ''' </summary>
    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click

        Call CloseFile()
        If CostDBSaved = False Then Exit Sub
        Me.Close()

    End Sub

    ''' <summary>
    ''' Setting Rows to 1 removes every data row from the grid; CostDB is not touched until the next
    ''' save rebuilds it from the grid. The default button is No.
    ''' </summary>
    Private Sub BTN_DeleteAllCosts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteAllCosts.Click

        With GRD_EnergyCosts
            If .Rows > 1 Then
                Select Case ShowMessage("Delete all energy costs?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
                    Case System.Windows.Forms.DialogResult.Yes
                        .Rows = 1
                        CostDBSaved = False
                End Select
            End If
        End With

    End Sub

    Private Sub BTN_DeleteCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteCost.Click

        Dim msgString As System.Text.StringBuilder = New System.Text.StringBuilder()

        With GRD_EnergyCosts
            ' Row 0 is the header, so it counts as no selection.
            If .Row > 0 Then
                msgString.Append("Delete Energy Cost ").Append(.get_TextMatrix(.Row, 0)).AppendLine("?")
                Select Case ShowMessage(msgString.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
                    Case System.Windows.Forms.DialogResult.Yes
                        .RemoveItem(.Row)
                        CostDBSaved = False
                End Select
            Else
                msgString.AppendLine("No row is selected for deletion.")
                Call ShowMessage(msgString.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            End If
        End With

    End Sub

    ''' <summary>
    ''' After confirmation, removes the selected table from CostDB and the list and resets any cost
    ''' item's size or time table of that name to "None". It clears ActiveScaleTable, shows a blank
    ''' grid or selects the first remaining table, and replaces the name in the cost grid with
    ''' NullConstant so the next save writes "None" for those rows.
    ''' </summary>
    Private Sub BTN_DeleteScaleTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteScaleTable.Click

        Dim tableName As String
        Dim ListIndex As Integer

        Dim msgString As System.Text.StringBuilder = New System.Text.StringBuilder()

        If EXE_Mode Then
            On Error Resume Next
        End If

        If LVW_ScaleTables.SelectedItems.Count <> 1 Then Exit Sub

        tableName = LVW_ScaleTables.SelectedItems.Item(0).Text

        ' Only the wording of the prompt depends on whether the table is in use; deletion proceeds
        ' the same way.
        If CostDB.TableIsUsed(tableName) Then
            msgString.Append("Table '").Append(tableName).AppendLine("' is currently being used. Delete table?")
        Else
            msgString.Append("Delete '").Append(tableName).AppendLine("' table?")
        End If

        Select Case ShowMessage(msgString.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
            Case System.Windows.Forms.DialogResult.Yes
                Call CostDB.DeleteScaleTable("", tableName)
                LVW_ScaleTables.Items.Remove(LVW_ScaleTables.SelectedItems.Item(0))

                'Reset the scale tables of any energy costs using the deleted table.
                With CostDB
                    For ListIndex = 1 To .NumberOfCostItems
                        If .CostItem(ListIndex).SizeScaleTable = tableName Then .CostItem(ListIndex).SizeScaleTable = "None"
                        If .CostItem(ListIndex).TimeScaleTable = tableName Then .CostItem(ListIndex).TimeScaleTable = "None"
                    Next ListIndex
                End With

                ' With 0, UpdateScaleTable becomes a no-op, so grid contents are never written
                ' back under the deleted table's index.
                ActiveScaleTable = 0

                'If there are no more scale tables, set up blank table.  Otherwise, select
                'the first element.
                If LVW_ScaleTables.Items.Count = 0 Then
                    Call SetupScaleTable()
                Else
                    With LVW_ScaleTables
                        .Items.Item(0).Selected = True
                    End With
                End If

                ReplaceTextInGrid(GRD_EnergyCosts, tableName, NullConstant)

        End Select
    End Sub

    ''' <summary>
    ''' Copies the current row, or row 1 when the header is current and only one data row exists,
    ''' into a new row at the bottom. Every column text and each cell's data value are copied,
    ''' except the name, which gets the first suffix "(n)" from 2 to 1000 not used by any row. For
    ''' example with "Peak" and "Peak(2)" present, the copy is named "Peak(3)".
    ''' </summary>
    Private Sub BTN_DuplicateCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DuplicateCost.Click

        Dim sourRow, destRow As Integer
        Dim RowI, colI As Integer
        Dim checkRow As Integer
        Dim msgString As System.Text.StringBuilder = New System.Text.StringBuilder()

        With GRD_EnergyCosts

            If .Rows = 1 Then
                Call ShowMessage("Nothing to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            ElseIf .Row = 0 And .Rows > 2 Then
                Call ShowMessage("Please first select a row to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            Else
                If .Row = 0 And .Rows = 2 Then
                    sourRow = 1
                Else
                    sourRow = .Row
                End If

                ' The new row comes from BTN_NewCostItem_Click, so it already has the
                ' optional-cell colours and marks the library unsaved.
                BTN_NewCostItem_Click(BTN_NewCostItem, New System.EventArgs())
                destRow = .Rows - 1
                Dim BaseName As String

                For colI = 0 To 7
                    If colI = grdcolEnum.grdcolName Then
                        BaseName = .get_TextMatrix(sourRow, colI)
                        For RowI = 2 To 1000
                            msgString.Clear()
                            msgString.Append(BaseName).Append("(").Append(ToSTR(RowI)).Append(")")
                            Dim nameAvailable As Boolean = True

                            ' The candidate is compared with every row, including the blank new
                            ' one, using exact text.
                            For checkRow = 1 To .Rows - 1
                                If .get_TextMatrix(checkRow, colI) = msgString.ToString Then
                                    nameAvailable = False
                                    Exit For
                                End If
                            Next checkRow

                            If nameAvailable Then Exit For
                        Next RowI
                        .set_TextMatrix(destRow, colI, msgString.ToString)
                    Else
                        .set_TextMatrix(destRow, colI, .get_TextMatrix(sourRow, colI))
                    End If
                    'Copy all cell properties
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, destRow, colI, destRow, colI) = .get_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, sourRow, colI, sourRow, colI)
                Next colI

            End If

        End With

    End Sub

    Private Sub BTN_EditTableGrid_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditTableGrid.Click
        ' Drops the edit menu just below the button.
        mEditGrid.Show(CType(Sender, System.Windows.Forms.Control), 0, CType(Sender, System.Windows.Forms.Button).Height)
    End Sub

    ''' <summary>
    ''' Runs the chosen scale-grid edit command with a wait cursor, matching the clicked item by
    ''' name.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Cursor = Cursors.WaitCursor()
        mEditGrid.Hide()

        Select Case e.ClickedItem.Name
            Case mPaste.Name
                Call SpecWindowPasteMultipliers(GRD_ScaleTable, False)
            Case mClear.Name
                ' Clear rebuilds the blank layout of the selected table in the grid only; CostDB
                ' keeps the table's data.
                Call SetupScaleTable()
            Case mImport.Name
                Call SpecWindowImportMultipliers(GRD_ScaleTable, 0, False)
            Case mCopy.Name
                Call SpecWindowCopyMultipliers(GRD_ScaleTable)
                ' After copying, the current cell is moved back to the top-left corner.
                GRD_ScaleTable.Col = 0
                GRD_ScaleTable.Row = 0
            Case mChangeMaxDataPoints.Name
                Call ChangeMaxAllowedDataPoints(GRD_ScaleTable, Me)
        End Select

        System.Windows.Forms.Cursor.Current = Cursors.Default
        Cursor = Cursors.Default
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Energy_Cost_Database).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Starts an empty library after offering to save the current one. The second prompt covers
    ''' unsaved state when no library was loaded. It resets the description, notes and monetary
    ''' unit, rebuilds the grids and list columns, replaces CostDB and sets the flags last so the
    ''' empty library counts as saved and not from a file.
    ''' </summary>
    Private Sub BTN_New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_New.Click

        If CostDBLoaded Then
            Call CloseFile()
            ' The user cancelled or the save failed, so the loaded library stays in view.
            If CostDBSaved = False Then
                LBL_NoDBMessage.Visible = False
                PNL_NoDB.Visible = False
                Exit Sub
            End If
        End If

        If CostDBSaved = False Then
            Select Case ShowMessage("The Cost library has been modified. Do you want to save it?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, Me)
                Case System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case System.Windows.Forms.DialogResult.Yes
                    Call BTN_Save_Click(BTN_Save, New System.EventArgs())
                    If Not CostDBSaved Then Exit Sub
            End Select
        End If

        SetFrameEnable(True)
        LBL_NoDBMessage.Visible = False
        PNL_NoDB.Visible = False
        LBL_CostFilename.Text = ""

        TXT_Description.Text = ""
        ' Only a new library's description is editable; opening or registering a library locks it.
        EnableTextBox(TXT_Description, True, False, False)

        TXT_Notes.Text = ""

        ' Set before SetupCostGrid so the cost-value header shows this preferred unit.
        Change_ComboBox_ListIndex(CMB_MonetaryUnit, ParameterData.PreferredUnits(20), False, False, False)

        Call SetupCostGrid()
        Call ClearScaleTableInfo()
        ' Recreates the three list columns, which LoadScaleTables needs before it sets their
        ' widths.
        Call SetupGridsAndTables()

        CostDB = Nothing
        CostDB = New CostMgr
        Call LoadScaleTables()

        TAB_Specs.SelectedIndex = 0

        'Set focus to creator field
        If TXT_Description.Enabled And TXT_Description.Visible Then TXT_Description.Focus()

        CostDBFilename = "None"
        CostDBSaved = True
        CostDBLoaded = True
        ' False makes the next save refuse a description already used by another library.
        CostDBFromFile = False


    End Sub

    ''' <summary>
    ''' Appends a cost row with defaults: Energy, preferred energy units, blank start and stop drawn
    ''' in OptionalColor, preferred time units and NullConstant for the scale table. Cell data is
    ''' "1" on the combo-edited columns and "0" on the others. Every call marks the library unsaved
    ''' and sets DataChangedFlag, including calls from loading and duplicating.
    ''' </summary>
    Private Sub BTN_NewCostItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewCostItem.Click
        Dim RowI As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        CostDBSaved = False

        DataChangedFlag = True

        With GRD_EnergyCosts

            .Rows = .Rows + 1
            RowI = .Rows - 1

            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolName, RowI, grdcolEnum.grdcolName) = "0"

            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolCostValue, RowI, grdcolEnum.grdcolCostValue) = "0"

            .set_TextMatrix(RowI, grdcolEnum.grdcolCostPerType, PerEnergyConst)
            'Make worklist type a drop down
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolCostPerType, RowI, grdcolEnum.grdcolCostPerType) = "1"

            .set_TextMatrix(RowI, grdcolEnum.grdcolCostPerUnits, ParameterData.PreferredUnits(29))
            'Make worklist type a drop down
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolCostPerUnits, RowI, grdcolEnum.grdcolCostPerUnits) = "1"

            .set_TextMatrix(RowI, grdcolEnum.grdcolStart, "")
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolStart, RowI, grdcolEnum.grdcolStart) = "0"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, RowI, grdcolEnum.grdcolStart, RowI, grdcolEnum.grdcolStart) = OptionalColor

            .set_TextMatrix(RowI, grdcolEnum.grdcolStop, "")
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolStop, RowI, grdcolEnum.grdcolStop) = "0"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, RowI, grdcolEnum.grdcolStop, RowI, grdcolEnum.grdcolStop) = OptionalColor


            .set_TextMatrix(RowI, grdcolEnum.grdcolTimeUnits, ParameterData.PreferredUnits(24))
            'Make worklist type a drop down
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolTimeUnits, RowI, grdcolEnum.grdcolTimeUnits) = "1"

            .set_TextMatrix(RowI, grdcolEnum.grdcolScaleTable, NullConstant)
            'Make worklist type a drop down
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, RowI, grdcolEnum.grdcolScaleTable, RowI, grdcolEnum.grdcolScaleTable) = "1"

            'Autosize columns when new grid item is added
            .AutoSizeCols(20)

        End With

    End Sub

    ''' <summary>
    ''' Fills the list with one item per CostDB table, numbered from 1, storing the type in Tag and
    ''' type and format texts as sub-items, then sets column widths and sorts. The three columns
    ''' must already exist, as SetupGridsAndTables creates them.
    ''' </summary>
    Private Sub LoadScaleTables()

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim tableI As Integer

        'Initialize listview columns
        With LVW_ScaleTables
            .Items.Clear()

            For tableI = 1 To CostDB.NumberOfScaleTables
                Dim NewItem As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem()
                With NewItem
                    .Text = CostDB.GetScaleTableName(tableI)
                    .Tag = CostDB.GetScaleTableType(tableI)
                    .SubItems.Add(CostDB.TableTypeText(CostDB.GetScaleTableType(tableI)))
                    .SubItems.Add(CostDB.TableFormatText(CostDB.GetScaleTableFormat(tableI)))
                End With
                .Items.Add(NewItem)
            Next tableI
            .Columns.Item(0).Width = 250
            .Columns.Item(1).Width = 80
            .Columns.Item(2).Width = 80
            .Sort()
        End With

    End Sub

    ''' <summary>
    ''' Renames the selected table after checking the new name is valid and not held by another
    ''' table. The change is applied in CostDB, in the list item and in the cost grid's scale-table
    ''' cells.
    ''' </summary>
    Private Sub BTN_RenameScaleTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RenameScaleTable.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim oldName As String
        Dim newName As String

        If LVW_ScaleTables.SelectedItems.Count <> 1 Then Exit Sub

        oldName = LVW_ScaleTables.SelectedItems.Item(0).Text


        Dim NewTable As General_Textbox_Form = New General_Textbox_Form()
        With NewTable
            .Text = "Rename Table"
            With .TXT_Name
                .Text = oldName
                .SelectionStart = 0
                .SelectionLength = oldName.Length
            End With
            .LBL_Header.Text = "New Table &Name:"
        End With

        NewTable.ShowDialog(Me)
        If NewTable.DialogResult = System.Windows.Forms.DialogResult.OK Then
            'Go ahead
        Else
            Exit Sub
        End If

        newName = NewTable.TXT_Name.Text.Trim

        If EmptyString(newName) Then
            Call ShowMessage("Invalid name. Please enter a different name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            Exit Sub
        End If

        Dim foundIndex As Integer = CostDB.GetScaleTableIndex("", newName)
        ' A match on the table being renamed is allowed, so entering the old name again does not
        ' raise the duplicate message.
        If foundIndex > 0 And foundIndex <> CostDB.GetScaleTableIndex("", oldName) Then
            Call ShowMessage("That name already exists. Please enter a different name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            Exit Sub
        End If

        Call CostDB.RenameScaleTable("", oldName, newName)
        LVW_ScaleTables.SelectedItems.Item(0).Text = newName

        'This allows the cost item name to autochange with the table name
        ReplaceTextInGrid(GRD_EnergyCosts, oldName, newName)

    End Sub

    ''' <summary>
    ''' Clears the list and recreates its three columns, matching the two sub-items each list item
    ''' gets.
    ''' </summary>
    Private Sub SetupGridsAndTables()

        With LVW_ScaleTables
            .Items.Clear()
            .Columns.Clear()
            .Columns.Add("Table")
            .Columns.Add("Type")
            .Columns.Add("Format")
        End With

    End Sub

    ''' <summary>
    ''' Rewrites the x-column title from the selected item's type text and the chosen unit, and
    ''' marks the table changed so the new unit is saved with the data. It needs a selected list
    ''' item.
    ''' </summary>
    Private Sub CMB_ScaleTableUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ScaleTableUnits.SelectedIndexChanged

        Dim Type As scaletableEnum
        Dim ShowString As System.Text.StringBuilder = New System.Text.StringBuilder()

        Type = CType(LVW_ScaleTables.SelectedItems.Item(0).Tag, scaletableEnum)

        With GRD_ScaleTable
            ShowString.AppendLine(CostDB.TableTypeText(Type)).Append("(").Append(CMB_ScaleTableUnits.Text).Append(")")
            .set_TextMatrix(0, 1, ShowString.ToString)
            .AutoSizeRow(0)
        End With
        ScaleTableGridChanged = True

    End Sub

    ''' <summary>
    ''' Puts the form in its no-library state: tab frames hidden, the no-library panel shown, global
    ''' multiplier controls hidden, and flags set so nothing counts as loaded or unsaved. The viewer
    ''' version also hides New, Save and Save As.
    ''' </summary>
    Private Sub EnergyCostForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_Close
        Else
            Me.AcceptButton = Nothing
        End If

        If EXE_Mode Then
            On Error Resume Next
        End If

        'Sets the fonts so that changes in the controls font doesn't change the form
        Call SetFonts(Me)
        Call SetFormStyles(Me, 0)

        LBL_OptionalColor.BackColor = OptionalColor

        With TAB_Specs
            .SelectedIndex = 0
        End With

        'Setup the view if the viewer version of the workspace is being used
        If ViewerVersion Then
            BTN_New.Visible = False
            BTN_Save.Visible = False
            BTN_SaveAs.Visible = False
        End If

        Call SetupGridsAndTables()

        Call Load_Monetary_Units(CMB_MonetaryUnit)

        LBL_Global.Visible = False
        GRD_GlobalMultipliers.Visible = False
        BTN_NoneGlobal.Visible = False

        SetFrameEnable(False)
        LBL_NoDBMessage.Visible = True
        PNL_NoDB.Visible = True
        CostDBLoaded = False

        CostDBSaved = True
        DataChangedFlag = False

        SizeGridGeneric(GRD_EnergyCosts, 10, 0, False, False)
        SizeGridGeneric(GRD_GlobalMultipliers, 10, 0, False, False)

    End Sub

    ''' <summary>
    ''' Shows or hides the three tab frames together; they are visible only while a library is
    ''' loaded.
    ''' </summary>
    Private Sub SetFrameEnable(ByRef State As Boolean)

        _FRM_TabFolder_0.Visible = State
        _FRM_TabFolder_1.Visible = State
        _FRM_TabFolder_2.Visible = State

    End Sub

    ''' <summary>
    ''' Any completed edit in the cost grid marks the library unsaved.
    ''' </summary>
    Private Sub GRD_EnergyCosts_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_EnergyCosts.AfterEdit

        RowOnFocus = 0
        ColOnFocus = 0
        GRD_EnergyCosts.AutoSizeCols(20)
        CostDBSaved = False

    End Sub

    ''' <summary>
    ''' Sets the drop-down list for the cell about to be edited; an empty ComboList gives a plain
    ''' text editor. Header cells and cells reading "NA" get no list. The units list depends on the
    ''' row's Cost Per text, and the table list comes from CostDB's time-based multiplier tables.
    ''' </summary>
    Private Sub GRD_EnergyCosts_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_EnergyCosts.BeforeEdit

        With GRD_EnergyCosts
            .ComboList = ""
            If eventArgs.Row = 0 Then Exit Sub

            If .get_TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then Exit Sub

            Select Case eventArgs.Col
                Case grdcolEnum.grdcolName, grdcolEnum.grdcolCostValue

                Case grdcolEnum.grdcolCostPerType
                    .ComboList = "Energy|Time"
                Case grdcolEnum.grdcolCostPerUnits
                    Select Case .get_TextMatrix(eventArgs.Row, grdcolEnum.grdcolCostPerType)
                        Case PerEnergyConst
                            .ComboList = GetGridComboUnitString(29)
                        Case PerTimeConst
                            .ComboList = GetGridComboUnitString(24)
                    End Select
                Case grdcolEnum.grdcolStart, grdcolEnum.grdcolStop

                Case grdcolEnum.grdcolTimeUnits
                    .ComboList = GetGridComboUnitString(24)
                Case grdcolEnum.grdcolScaleTable
                    .ComboList = CostDB.ListTablesInCombo(scaletableEnum.scaletableTime, tableUsageEnum.TableUsageMultiplier)
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Writes the chosen combo text into the cell and marks the library unsaved. When the Cost Per
    ''' column changes, the units cell is reset to the preferred unit of the new kind; choosing Time
    ''' sets PreferredUnits(24), the same index BeforeEdit lists for Time.
    ''' </summary>
    Private Sub GRD_EnergyCosts_ComboCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_EnergyCosts.ComboCloseUp

        If EXE_Mode Then
            On Error Resume Next
        End If


        Dim oldText As String

        With GRD_EnergyCosts

            ' An unchanged choice leaves the cell and the saved state alone.
            If .EditText = .get_TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub

            ' EditText is the newly chosen value, so the Select below acts on the new Cost Per
            ' text.
            oldText = .EditText
            .set_TextMatrix(eventArgs.Row, eventArgs.Col, .EditText)

            Select Case eventArgs.Col

                Case grdcolEnum.grdcolCostPerType
                    Select Case oldText
                        Case PerEnergyConst
                            .set_TextMatrix(eventArgs.Row, grdcolEnum.grdcolCostPerUnits, ParameterData.PreferredUnits(29))
                        Case PerTimeConst
                            .set_TextMatrix(eventArgs.Row, grdcolEnum.grdcolCostPerUnits, ParameterData.PreferredUnits(24))
                    End Select
            End Select
            .AutoSizeCols(20)

        End With

        CostDBSaved = False

    End Sub

    ''' <summary>
    ''' Lays out a blank scale grid for the selected table, or hides the grid and its controls when
    ''' the list is empty. The layout is three columns: row numbers, x values titled with the type
    ''' text, and y values titled with the format text plus the monetary unit for cost tables. It
    ''' also loads the unit choices for the table type; data is filled afterwards by the list click
    ''' handler.
    ''' </summary>
    Private Sub SetupScaleTable()
        Dim colI, RowI, ScaleTableIndex As Integer
        Dim ScaleTableType As scaletableEnum
        Dim ScaleTableFormat As tableUsageEnum

        If LVW_ScaleTables.Items.Count <> 0 Then
            With CostDB
                ' With items in the list, a selected item is needed to look up the table.
                ScaleTableIndex = .GetScaleTableIndex("", LVW_ScaleTables.SelectedItems.Item(0).Text)
                ScaleTableType = .GetScaleTableType(ScaleTableIndex)
                ScaleTableFormat = .GetScaleTableFormat(ScaleTableIndex)
            End With
        End If


        If LVW_ScaleTables.Items.Count = 0 Then
            With GRD_ScaleTable
                'Change grid properties
                .Clear()
                .Visible = False
                CMB_ScaleTableUnits.Visible = False
                LBL_TableUnits.Visible = False
                BTN_EditTableGrid.Visible = False
            End With
        Else
            With GRD_ScaleTable
                'Set format of table
                .Clear()
                'Custom sets the format according to the data requirements
                .Visible = True
                CMB_ScaleTableUnits.Visible = True
                LBL_TableUnits.Visible = True
                BTN_EditTableGrid.Visible = True

                .Cols = 3
                SetGridMaxRows(GRD_ScaleTable, 1)

                'Add the column headings
                colI = 0
                ' Column 0 is numbered 1 to Rows - 1 after SetGridMaxRows has set the row count.
                For RowI = 1 To .Rows - 1
                    .set_TextMatrix(RowI, colI, ToSTR(RowI))
                Next RowI

                colI = 1
                .set_TextMatrix(0, colI, CostDB.TableTypeText(ScaleTableType))

                colI = 2
                .set_TextMatrix(0, colI, CostDB.TableFormatText(ScaleTableFormat))
                If ScaleTableFormat = tableUsageEnum.tableUsageCost Then .set_TextMatrix(0, colI, .get_TextMatrix(0, colI) & vbCrLf & "(" & CMB_MonetaryUnit.Text & ")")

                'Load scale table units combo list
                Select Case ScaleTableType
                    Case scaletableEnum.scaletableSize
                        Call Load_Diameter_Units(CMB_ScaleTableUnits)
                    Case scaletableEnum.scaletablePower
                        Call Load_Power_Units(CMB_ScaleTableUnits)
                    Case scaletableEnum.scaletableTime
                        Call Load_Time_Long_Units(CMB_ScaleTableUnits)
                    Case scaletableEnum.scaletableCv
                        Call Load_Cv_Units(CMB_ScaleTableUnits)
                End Select

                .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter)

                For colI = 0 To .Cols - 1
                    .set_FixedAlignment(colI, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop)
                    If colI > 0 Then .set_ColAlignment(colI, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter)
                Next colI
                .AutoSizeCols(1, 2, 35)
            End With
        End If
    End Sub

    Private Sub GRD_ScaleTable_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScaleTable.AfterEdit

        ScaleTableGridChanged = True

    End Sub

    Private Sub GRD_ScaleTable_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScaleTable.BeforeEdit

    End Sub
    ''' <summary>
    ''' Opens a library chosen from the internal library list, after the current one has been closed
    ''' or saved. The first file line becomes the locked description, and the [GENERAL] section must
    ''' give DatabaseType 5. Otherwise a message is shown, the frames stay hidden and the file is
    ''' closed. Association, monetary unit and notes follow, then CostDB reads cost items and scale
    ''' tables while the file is still open, and each is shown before the next is read.
    ''' </summary>
    Private Sub BTN_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Open.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim FileNum, XYIndex, LineIndex As Integer
        Dim Temp As String
        Dim InputValue As String
        Dim InputLine As String
        Dim FileOK As Boolean
        Dim ReadOK As Boolean
        Dim CostVersion As Integer
        Dim ErrString As String
        Dim ErrReturn As System.Windows.Forms.DialogResult
        Dim dbSelectorForm As DBSelect_Form


        If CostDBLoaded Then
            Call CloseFile()
            If Not CostDBSaved Then Exit Sub
        End If

        If Not CostDBSaved Then
            Select Case ShowMessage("The Cost library has been modified. Do you want to save it?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, Me)
                Case System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case System.Windows.Forms.DialogResult.Yes
                    Call BTN_Save_Click(BTN_Save, New System.EventArgs())
                    If Not CostDBSaved Then Exit Sub
            End Select
        End If

        ' Set before the selector, so cancelling it leaves nothing marked unsaved.
        CostDBSaved = True

        dbSelectorForm = New DBSelect_Form
        With dbSelectorForm
            .DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost
            .ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
            .LoadDBList()
            .DatabasesLoaded = True

            dbSelectorForm.ShowDialog(Me)

            If dbSelectorForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                CostDBFilename = .SelectedDBFilename
                'Go ahead
            Else
                Exit Sub
            End If

        End With


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Call ClearScaleTableInfo()
        Call SetupCostGrid()
        Call SetupGridsAndTables()

        CostDB = Nothing
        CostDB = New CostMgr

        'Open the energy cost file
        FileNum = FreeFile()

        LBL_CostFilename.Text = TrimFileName(CostDBFilename, 100)
        ReadOK = False
        ' 5 is the DatabaseType value both save routines write.
        CostVersion = 5
        FileOpen(FileNum, CostDBFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Temp = LineInput(FileNum)
        TXT_Description.Text = Temp.Trim
        EnableTextBox(TXT_Description, False, False, False)

        FileOK = False
        ' Proceeds only when LoadHeadingData returns XYIndex above 0 and the DatabaseType value
        ' read by GetInputLine converts to 5.
        Call LoadHeadingData(FileNum, "[GENERAL]", XYIndex, False, ReadOK)
        If XYIndex > 0 Then
            Call GetInputLine("DatabaseType", LineIndex, InputValue, InputLine)
            If LineIndex > 0 Then
                If CInteger(InputValue) = CostVersion Then FileOK = True
            End If
        End If

        ' The frames are shown only for a file that passed the check.
        SetFrameEnable(FileOK)

        If Not FileOK Then
            ErrString = "This is not a valid energy cost library."
            Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            LBL_NoDBMessage.Visible = True
            PNL_NoDB.Visible = True
            FileClose(FileNum)
            Exit Sub
        Else
            LBL_NoDBMessage.Visible = False
            PNL_NoDB.Visible = False
        End If

        Call GetInputLine("Association", LineIndex, InputValue, InputLine)
        TXT_Association.Text = InputValue
        Call GetInputLine("MonetaryUnits", LineIndex, InputValue, InputLine)
        ErrReturn = Change_ComboBox_ListIndex(CMB_MonetaryUnit, InputValue, False, False, False)

        Call GetInputLine("Notes", LineIndex, InputValue, InputLine)
        ' Notes go through AddNotesCRLF here and RemoveNotesCRLF on save, with the same extra
        ' arguments.
        TXT_Notes.Text = AddNotesCRLF(InputValue, "", True)

        If ViewerVersion Then LBL_ReadOnly.Visible = True

        'Load and show the database costs and scale tables from the file
        With CostDB
            Call .ReadAllEnergyCosts(CostDBFilename, FileNum, False, ReadOK)
            Call LoadEnergyCostGrid()
            Call .ReadAllScaleTables(CostDBFilename, FileNum, ReadOK, 0)
            Call LoadScaleTables()
        End With

        FileClose(FileNum)

        'Set the flag indicating that a file has been loaded
        CostDBLoaded = True
        ' Marks the library as coming from a file, so saves skip the duplicate-description check.
        CostDBFromFile = True

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens any file the user picks with PromptForFileName rather than one from the library list;
    ''' a blank answer cancels, and the rest follows the same steps and checks as BTN_Open_Click.
    ''' </summary>
    Private Sub BTN_OpenAny_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OpenAny.Click


        Dim FileNum, XYIndex, LineIndex As Integer
        Dim Temp As String
        Dim InputValue As String
        Dim InputLine As String
        Dim FileOK As Boolean
        Dim ReadOK As Boolean
        Dim CostVersion As Integer
        Dim ErrString As String
        Dim ErrReturn As System.Windows.Forms.DialogResult

        If EXE_Mode Then
            On Error Resume Next
        End If

        If CostDBLoaded Then
            Call CloseFile()
            If Not CostDBSaved Then Exit Sub
        End If

        If Not CostDBSaved Then
            Select Case ShowMessage("The Cost library has been modified. Do you want to save it?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, Me)
                Case System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case System.Windows.Forms.DialogResult.Yes
                    Call BTN_Save_Click(BTN_Save, New System.EventArgs())
                    If Not CostDBSaved Then Exit Sub
            End Select
        End If

        InputValue = PromptForFileName(5)
        If EmptyString(InputValue) Then Exit Sub
        CostDBFilename = InputValue

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Call ClearScaleTableInfo()
        Call SetupCostGrid()
        Call SetupGridsAndTables()

        CostDB = Nothing
        CostDB = New CostMgr

        'Open the energy cost file
        FileNum = FreeFile()

        LBL_CostFilename.Text = TrimFileName(CostDBFilename, 100)
        ReadOK = False
        CostVersion = 5
        FileOpen(FileNum, CostDBFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Temp = LineInput(FileNum)
        TXT_Description.Text = Temp.Trim
        EnableTextBox(TXT_Description, False, False, False)

        FileOK = False
        Call LoadHeadingData(FileNum, "[GENERAL]", XYIndex, False, ReadOK)
        If XYIndex > 0 Then
            Call GetInputLine("DatabaseType", LineIndex, InputValue, InputLine)
            If LineIndex > 0 Then
                If CInteger(InputValue) = CostVersion Then FileOK = True
            End If
        End If

        SetFrameEnable(FileOK)

        If Not FileOK Then
            ErrString = "This is not a valid energy cost library."
            Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            LBL_NoDBMessage.Visible = True
            PNL_NoDB.Visible = True
            FileClose(FileNum)
            Exit Sub
        Else
            LBL_NoDBMessage.Visible = False
            PNL_NoDB.Visible = False
        End If

        Call GetInputLine("Association", LineIndex, InputValue, InputLine)
        TXT_Association.Text = InputValue
        Call GetInputLine("MonetaryUnits", LineIndex, InputValue, InputLine)
        ErrReturn = Change_ComboBox_ListIndex(CMB_MonetaryUnit, InputValue, False, False, False)

        Call GetInputLine("Notes", LineIndex, InputValue, InputLine)
        TXT_Notes.Text = AddNotesCRLF(InputValue, "", True)

        If ViewerVersion Then LBL_ReadOnly.Visible = True

        'Load and show the database costs and scale tables from the file
        With CostDB
            Call .ReadAllEnergyCosts(CostDBFilename, FileNum, False, ReadOK)
            Call LoadEnergyCostGrid()
            Call .ReadAllScaleTables(CostDBFilename, FileNum, ReadOK, 0)
            Call LoadScaleTables()
        End With

        FileClose(FileNum)

        'Set the flag indicating that a file has been loaded
        CostDBLoaded = True
        CostDBFromFile = True

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes the library to its current file, prompting for a path only when none is set. Steps
    ''' run in order: grid validation, the output-window check, description checks, path, copying
    ''' grid rows into CostDB, flushing the scale grid, writing the file and offering to register a
    ''' new library. Any early exit leaves CostDBSaved False, which callers read as a failed save.
    ''' </summary>
    Private Sub BTN_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Save.Click

        If DataOK = False Then Exit Sub

        Dim dlgReturn As System.Windows.Forms.DialogResult
        Dim FileNum As Integer
        Dim Description As String
        Dim ErrString As String
        Dim NumSources As Integer
        Dim NewDbFile() As String
        Dim NewDbDesc() As String
        Dim NewDbType() As DatabaseObject.dbcategoryEnum
        Dim SourcePath() As String
        Dim SourceFile() As String
        Dim dataChanged As Boolean

        If DataChangedFlag = False Then
            ' ClearOutputWindows reports through dataChanged; True stops the save before anything
            ' is written.
            Call ClearOutputWindows(False, True, True, dataChanged, False)
            If dataChanged Then
                Exit Sub
            End If
        End If

        With TXT_Description
            Description = Clean_String(.Text)
            If String.IsNullOrEmpty(Description) Then
                TAB_Specs.SelectedIndex = 0
                ErrString = "Please enter a description for the library."
                Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                'Set focus the invalid description field
                If .Visible And .Enabled Then .Focus()
                Exit Sub
            ElseIf Not CostDBFromFile Then
                If DBExists(Description) Then
                    TAB_Specs.SelectedIndex = 0
                    ErrString = "The description entered for this library is already " & "being used for another library. Please enter a new description."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    'Set focus the invalid description field
                    If .Visible And .Enabled Then .Focus()
                    Exit Sub
                End If
            End If

        End With

        'Give a new name if a filename hasn't been specfied
        If EmptyString(CostDBFilename) Then

            dlgReturn = DisplaySaveFileDialog("Save Energy Cost Library As", _
                "Library (*.ecd)|*.ecd|All Files (*.*)|*.*", ".ecd", _
                "*.ecd", Me, Nothing, True)

            If dlgReturn = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf Err.Number <> 0 Then
                Dim mStr As System.Text.StringBuilder = New System.Text.StringBuilder()
                mStr.AppendLine("The following error occurred while creating library:")
                mStr.AppendLine().Append(Space(6)).AppendLine(CMDialogErrorCheck(Err.Number))
                Call ShowMessage(mStr.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                Exit Sub
            Else
                CostDBFilename = FORMMDI.CMDialogSave.FileName
            End If
        End If

        ' Must run before printing, since PrintAllCosts writes from CostDB rather than from the
        ' grid.
        Call TransferEnergyCosts(CostDBFilename, Description)

        ' Likewise, table edits still in the grid reach the file only after being copied into
        ' CostDB.
        If ScaleTableGridChanged = True Then
            Call UpdateScaleTable()
        End If

        FileNum = FreeFile()
        ' Output mode replaces the file's contents: the description line, a blank line, the
        ' [GENERAL] keys, then the cost items and tables.
        FileOpen(FileNum, CostDBFilename, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        PrintLine(FileNum, Description)
        PrintLine(FileNum, "")

        PrintLine(FileNum, "[GENERAL]")
        PrintLine(FileNum, "DatabaseType=" & ToSTR(5))
        PrintLine(FileNum, "CostType=" & ToSTR(10))
        PrintLine(FileNum, "Association=" & TXT_Association.Text)
        PrintLine(FileNum, "MonetaryUnits=" & CMB_MonetaryUnit.Text)
        PrintLine(FileNum, "Notes=" & RemoveNotesCRLF(Me.TXT_Notes.Text, "", True))

        If CostDB.NumberOfCostItems > 0 Then
            Call CostDB.PrintAllCosts(FileNum)
        End If
        If CostDB.NumberOfScaleTables > 0 Then
            Call CostDB.PrintAllScaleTables(FileNum)
        End If

        LBL_CostFilename.Text = CostDBFilename

        FileClose(FileNum)

        'Set the flag indicating that the changes have been saved
        CostDBSaved = True

        'Add the file to the list file
        If Not DBExists(Description) Then
            ErrString = "Do you want to make this energy cost library available " & "and connected? (This can also be done using the Library Manager)"
            Select Case ShowMessage(ErrString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)
                Case System.Windows.Forms.DialogResult.Yes
                    NumSources = 1
                    ReDim NewDbFile(NumSources)
                    ReDim NewDbDesc(NumSources)
                    ReDim NewDbType(NumSources)
                    ReDim SourcePath(NumSources)
                    ReDim SourceFile(NumSources)

                    NewDbFile(NumSources) = CostDBFilename
                    NewDbDesc(NumSources) = Description
                    NewDbType(NumSources) = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost

                    Call AddFilesToDatabaseLib(NumSources, NewDbFile, NewDbDesc, NewDbType, SourcePath, SourceFile)
                    CostDBFromFile = True
                    EnableTextBox(TXT_Description, False, False, False)

                    NumDatabases = NumDatabases + 1
                    ReDim Preserve DatabaseObj(NumDatabases)
                    DatabaseObj(NumDatabases) = New DatabaseObject()
                    Dim dbInfoString As System.Text.StringBuilder = New System.Text.StringBuilder()
                    dbInfoString.Append("2").Append(",").Append(ToSTR(15)).Append(",").Append(ToSTR(1)).Append(",").Append( _
                        ToSTR(14)).Append(",").Append(ToSTR(1))
                    dbInfoString.Append(",").Append(Description).Append(",").Append(ToSTR(5)).Append( _
                        ",").Append(ToSTR(4)).Append(",").Append(",").Append(CostDBFilename)
                    DatabaseObj(NumDatabases).ParseDBInfo(dbInfoString.ToString, CostDBFilename, False)
            End Select
        End If

        ' Set after a completed write, so the next save skips the ClearOutputWindows check.
        DataChangedFlag = True

    End Sub

    ''' <summary>
    ''' Same as BTN_Save_Click, but always asks for a new path. It flushes the scale grid before the
    ''' description checks, which clears the flag, so the second flush check normally finds nothing.
    ''' </summary>
    Private Sub BTN_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SaveAs.Click

        If DataOK = False Then Exit Sub

        Dim FileNum As Integer
        Dim Description As String
        Dim ErrString As String
        Dim dlgReturn As System.Windows.Forms.DialogResult
        Dim addReturn As System.Windows.Forms.DialogResult
        Dim NumSources As Integer
        Dim NewDbFile() As String
        Dim NewDbDesc() As String
        Dim NewDbType() As DatabaseObject.dbcategoryEnum
        Dim SourcePath() As String
        Dim SourceFile() As String
        Dim dataChanged As Boolean

        If DataChangedFlag = False Then
            Call ClearOutputWindows(False, True, True, dataChanged, False)
            If dataChanged Then
                Exit Sub
            End If
        End If

        If ScaleTableGridChanged = True Then
            Call UpdateScaleTable()
        End If

        With TXT_Description
            Description = Clean_String(.Text)
            If String.IsNullOrEmpty(Description) Then
                TAB_Specs.SelectedIndex = 0
                ErrString = "Please enter a description for the library."
                Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                'Set focus the invalid description field
                If .Visible And .Enabled Then .Focus()
                Exit Sub
            ElseIf Not CostDBFromFile Then
                If DBExists(Description) Then
                    TAB_Specs.SelectedIndex = 0
                    ErrString = "The description entered for this library is already " & "being used for another library. Please enter a new description."
                    Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    'Set focus the invalid description field
                    If .Visible And .Enabled Then .Focus()
                    Exit Sub
                End If
            End If

        End With

        'Save As
        dlgReturn = DisplaySaveFileDialog("Save Energy Cost Library As", _
            "Library (*.ecd)|*.ecd|All Files (*.*)|*.*", ".ecd", _
            "*.ecd", Me, Nothing, True)

        If dlgReturn = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf Err.Number <> 0 Then
            Dim mStr As System.Text.StringBuilder = New System.Text.StringBuilder()
            mStr.AppendLine("The following error occurred while creating library:")
            mStr.AppendLine().Append(Space(6)).AppendLine(CMDialogErrorCheck(Err.Number))
            Call ShowMessage(mStr.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        Else
            CostDBFilename = FORMMDI.CMDialogSave.FileName
        End If

        Call TransferEnergyCosts(CostDBFilename, Description)

        If ScaleTableGridChanged = True Then
            Call UpdateScaleTable()
        End If

        FileNum = FreeFile()
        FileOpen(FileNum, CostDBFilename, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        PrintLine(FileNum, Description)
        PrintLine(FileNum, "")

        PrintLine(FileNum, "[GENERAL]")
        PrintLine(FileNum, "DatabaseType=" & ToSTR(5))
        PrintLine(FileNum, "CostType=" & ToSTR(10))
        PrintLine(FileNum, "Association=" & TXT_Association.Text)
        PrintLine(FileNum, "MonetaryUnits=" & CMB_MonetaryUnit.Text)
        PrintLine(FileNum, "Notes=" & RemoveNotesCRLF(Me.TXT_Notes.Text, "", True))

        If CostDB.NumberOfCostItems > 0 Then
            Call CostDB.PrintAllCosts(FileNum)
        End If
        If CostDB.NumberOfScaleTables > 0 Then
            Call CostDB.PrintAllScaleTables(FileNum)
        End If

        LBL_CostFilename.Text = CostDBFilename

        FileClose(FileNum)

        'Set the flag indicating that the changes have been saved
        CostDBSaved = True

        'Add the file to the list file
        If Not DBExists(Description) Then
            ErrString = "Do you want to make this energy cost library available " & "and connected? (This can also be done using the Library Manager)"
            addReturn = ShowMessage(ErrString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)
            If addReturn = System.Windows.Forms.DialogResult.Yes Then
                NumSources = 1
                ReDim NewDbFile(NumSources)
                ReDim NewDbDesc(NumSources)
                ReDim NewDbType(NumSources)
                ReDim SourcePath(NumSources)
                ReDim SourceFile(NumSources)

                NewDbFile(NumSources) = CostDBFilename
                NewDbDesc(NumSources) = Description
                NewDbType(NumSources) = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost

                Call AddFilesToDatabaseLib(NumSources, NewDbFile, NewDbDesc, NewDbType, SourcePath, SourceFile)
                CostDBFromFile = True
                EnableTextBox(TXT_Description, False, False, False)
                NumDatabases = NumDatabases + 1
                ReDim Preserve DatabaseObj(NumDatabases)
                DatabaseObj(NumDatabases) = New DatabaseObject()
                Dim dbInfoString As System.Text.StringBuilder = New System.Text.StringBuilder()
                dbInfoString.Append("2").Append(",").Append(ToSTR(15)).Append(",").Append(ToSTR(1)).Append(",").Append( _
                        ToSTR(14)).Append(",").Append(ToSTR(1))
                dbInfoString.Append(",").Append(Description).Append(",").Append(ToSTR(5)).Append( _
                    ",").Append(ToSTR(4)).Append(",").Append(",").Append(CostDBFilename)
                DatabaseObj(NumDatabases).ParseDBInfo(dbInfoString.ToString, CostDBFilename, False)
            End If
        End If

        DataChangedFlag = True

    End Sub

    ''' <summary>
    ''' Flushes pending edits to the previously active table, lays out the grid for the newly
    ''' selected table, fills it from CostDB and selects the first data cell. The unit combo is then
    ''' set to the table's x units and the flag is cleared, so loading a table does not count as an
    ''' edit.
    ''' </summary>
    Private Sub LVW_ScaleTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVW_ScaleTables.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        If ScaleTableGridChanged = True Then
            Call UpdateScaleTable()
        End If

        Call SetupScaleTable()

        ' Needs a selected item; the name is trimmed before the lookup.
        Dim newName As String = LVW_ScaleTables.SelectedItems.Item(0).Text.Trim

        ActiveScaleTable = CostDB.GetScaleTableIndex("", newName)
        ' An unknown name leaves the blank layout and ActiveScaleTable at 0.
        If ActiveScaleTable = 0 Then Exit Sub

        CostDB.FillScaleTableGrid(GRD_ScaleTable, ActiveScaleTable)

        'Show the grid with the scale table
        GRD_ScaleTable.Select(1, 1)
        Change_ComboBox_ListIndex(CMB_ScaleTableUnits, CostDB.ScaleTableData(ActiveScaleTable).XUnits, False, False, False)

        ' Cleared after the unit combo is set, so a flag raised by the combo's change handler
        ' during loading is discarded.
        ScaleTableGridChanged = False

    End Sub

    Private Sub LVW_ScaleTables_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LVW_ScaleTables.ColumnClick

        ' Each header click flips between ascending and descending order.
        If LVW_ScaleTables.Sorting = System.Windows.Forms.SortOrder.Ascending Then
            LVW_ScaleTables.Sorting = System.Windows.Forms.SortOrder.Descending
        Else
            LVW_ScaleTables.Sorting = System.Windows.Forms.SortOrder.Ascending
        End If

    End Sub

    Private Sub GRD_ScaleTable_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_ScaleTable.BeforeMouseDown

        ' A right click opens the edit menu at the pointer and cancels the grid's own mouse
        ' handling.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(sender, System.Windows.Forms.Control), e.X, e.Y)
            e.Cancel = True
        End If

    End Sub

    Private Sub GRD_ScaleTable_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScaleTable.SetupEditor

        ' Gives the cell editor the same menu, so a right click while editing offers the same
        ' commands.
        GRD_ScaleTable.Editor.ContextMenuStrip = mEditGrid

    End Sub

    Private Sub GRD_EnergyCosts_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_EnergyCosts.MouseWheel
        With GRD_EnergyCosts
            ' Each wheel event moves the top row five rows up while TopRow is at least 1, or five
            ' down while BottomRow is below Rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_GlobalMultipliers_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_GlobalMultipliers.MouseWheel
        With GRD_GlobalMultipliers
            ' Same five-row wheel scrolling as the cost grid.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_ScaleTable_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_ScaleTable.MouseWheel
        With GRD_ScaleTable
            ' Same five-row wheel scrolling as the cost grid.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
End Class
