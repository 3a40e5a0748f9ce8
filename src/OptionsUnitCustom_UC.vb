' Lets the user view and edit custom display names for the units of each unit family, and save or
' load those names as a CSV file. On load, unitList is pointed at the Units_Mod.UnitFamily array,
' and the family combo box is filled with each family's array index as its value. That selected
' value then indexes unitList in the grid builder, the edit handlers and the name check.
' BeforeEdit stores the cell's text and source so AfterEdit can restore them when a new name fails
' isValidName. Edits are written into the unit objects reached through that shared array.
Option Explicit On
Option Strict On

Imports System.IO

Public Class OptionsUnitCustom_UC

    ''' <summary>
    ''' Holds the same array reference as Units_Mod.UnitFamily, so changes made through it are seen
    ''' through the module's array.
    ''' </summary>
    Friend unitList() As UnitFamily_Cls

    ''' <summary>
    ''' Set by BeforeEdit and read only by AfterEdit to roll back a rejected name.
    ''' </summary>
    Dim oldCustomName As String
    Dim oldSourceEnum As Units_Mod.unitsourceEnum

    Private Sub OptionsUnitCustom_UC_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Copy current options to options form
        unitList = Units_Mod.UnitFamily

        ' Fill combobox with unit family list
        Dim i As Integer = 0
        CMB_UnitFamily.BindStart()
        For Each unitFam As UnitFamily_Cls In unitList
            ' The display text drops " Units", so "Length Units" shows as "Length". The value i is
            ' the family's array index, which later code uses to index unitList.
            CMB_UnitFamily.RENVEVIAListAdd(unitFam.FamilyName.Replace(" Units", ""), i)
            i = i + 1
        Next
        CMB_UnitFamily.BindEnd()

        ' Make grid
        updateCustomUnitGrid()

    End Sub

    ' Custom subs

    Private Sub updateCustomUnitGrid()

        ' Fill grid with custom unit values

        ' Formatting
        With GRD_CustomUnits
            .Visible = False
            ' Setting Rows to 1 keeps only the header row and clears the previous family's rows
            ' before AddItem appends the new ones.
            .Rows = 1 ' Reset
            .Cols = 2
            .FixedRows = 1
            .FixedCols = 1
            .TextMatrix(0, 0) = AppName & " Unit"
            .TextMatrix(0, 1) = "Custom Unit Name"
            .ColWidth(0) = 100
        End With

        ' Fill
        Dim itemString As String
        Dim customUnit As String

        ' Units are numbered from 1 to NumUnits. With one fixed header row, grid row i shows
        ' UnitType(i), and the edit handlers rely on that match.
        Dim numInSet As Integer = unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).NumUnits
        For i As Integer = 1 To numInSet

            ' Only show custom name if it's not the same as it's base
            If Not (unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(i).AlternateUnit = _
                    unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(i).Name) Then
                customUnit = unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(i).AlternateUnit
            Else
                customUnit = ""
            End If
            ' vbTab splits the text into columns: the base name goes in fixed column 0 and the
            ' custom name in column 1.
            itemString = unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(i).Name & vbTab & _
                         customUnit

            ' Add to table
            GRD_CustomUnits.AddItem(itemString)

        Next

        ' Resize grid
        If GRD_CustomUnits.BottomRow < GRD_CustomUnits.Rows Then
            ' When rows are hidden, the grid grows to the header row height times the row count
            ' plus 4, capped at the space below its top. For example, 5 rows of 20 give 104.
            If GRD_CustomUnits.RowHeight(0) * GRD_CustomUnits.Rows < (Me.Height - GRD_CustomUnits.Top) Then
                GRD_CustomUnits.Height = GRD_CustomUnits.RowHeight(0) * GRD_CustomUnits.Rows + 4
            Else
                GRD_CustomUnits.Height = Me.Height - GRD_CustomUnits.Top
            End If
        End If

        ' Set visibility
        GRD_CustomUnits.Visible = True

    End Sub

    Private Sub CMB_UnitFamily_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_UnitFamily.SelectedIndexChanged
        ' Fill grid with custom unit values, given a new unit type
        updateCustomUnitGrid()

    End Sub

    Private Sub GRD_CustomUnits_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CustomUnits.BeforeEdit
        ' Remember original values in case an illegal name is entered
        Dim row As Integer = GRD_CustomUnits.Row
        oldCustomName = GRD_CustomUnits.GetDataDisplay(row, 1)
        ' The source is kept so an invalid entry can restore it alongside the old text.
        oldSourceEnum = CType(unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(row).Source, Units_Mod.unitsourceEnum)

    End Sub

    Private Sub GRD_CustomUnits_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CustomUnits.AfterEdit
        Dim row As Integer = GRD_CustomUnits.Row
        Dim newCustomName As String = GRD_CustomUnits.GetDataDisplay(row, 1)

        ' Blank lines revert back to the unit name
        If String.IsNullOrEmpty(newCustomName) Then
            ' Allow blank custom name
            GRD_CustomUnits.SetData(row, 1, newCustomName)
            ' An empty entry resets AlternateUnit to the base name and Source to 0. Because the
            ' two names then match, the grid builder shows the cell blank.
            unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(row).AlternateUnit = _
                                unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(row).Name
            unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(row).Source = 0

        ElseIf Not isValidName(newCustomName) Then
            ' Invalid custom name
            GRD_CustomUnits.SetData(row, 1, oldCustomName)
            ' Only the cell text and Source are restored here; AlternateUnit was never changed, so
            ' it keeps its previous value.
            unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(row).Source = CInt(oldSourceEnum)
        Else
            ' Allow change
            unitList(CMB_UnitFamily.RENVEVIAListSelectedValue).UnitType(row).AlternateUnit = newCustomName
        End If

    End Sub

    ''' <summary>
    ''' Called only with non-empty names, so Chars(0) exists. The first character must be a letter
    ''' unless the selected family is "Time Inverse Units". Commas are refused because the CSV
    ''' export uses them as field separators.
    ''' </summary>
    Private Function isValidName(ByVal name As String) As Boolean
        ' Check for invalid name rules

        ' Don't allow start with number if unit name isn't Time Inverse Units
        If Not Char.IsLetter(name.Chars(0)) And _
               Not UnitFamily(CMB_UnitFamily.RENVEVIAListSelectedValue).FamilyName = "Time Inverse Units" Then
            Return False
        End If

        ' Don't allow commas
        If name.Contains(",") Then Return False

        ' Else allow
        Return True

    End Function

    Private Sub GRD_CustomUnits_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_CustomUnits.MouseWheel
        With GRD_CustomUnits
            ' Each wheel notch scrolls three rows. Scrolling up happens only when TopRow is at
            ' least 1, and scrolling down only while rows remain below BottomRow.
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow -= 3
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow += 3
            End If
        End With
    End Sub

    Private Sub BTN_SaveToCSV_Click(sender As Object, e As EventArgs) Handles BTN_SaveToCSV.Click
        Dim defaultExt As String = ".csv"
        Dim filter As String = "CSV (*.csv)|*.csv"
        Dim initDir As String = "*.csv"
        Dim outputFileName As Object
        Dim result As DialogResult
        Dim response As String

        ' Show save dialog
        result = DisplaySaveFileDialog("Save Custom Unit Name List", filter, defaultExt, initDir, outputFileName, Nothing, True)

        ' The chosen path is read from FORMMDI.CMDialogSave, not from outputFileName.
        If result = System.Windows.Forms.DialogResult.OK Then SaveUnitCSV(FORMMDI.CMDialogSave.FileName)

    End Sub

    ''' <summary>
    ''' Writes a header line and then one line per unit, with families ordered by FamilyName.
    ''' SortedDictionary.Add throws if two families share a name.
    ''' </summary>
    Private Sub SaveUnitCSV(ByVal filePath As String)
        Dim filewriter As StreamWriter
        Dim dataLine As String
        filewriter = New StreamWriter(filePath)

        'Create dummy sorted dictionary to order unit types alphabetically in csv file.
        Dim sorter As New SortedDictionary(Of String, Integer)
        filewriter.WriteLine("Unit Type,Unit Name,Custom Name")
        ' The loop runs from 0 to NUM_UNITS inclusive, so it covers indexes 0 through NUM_UNITS.
        For i = 0 To NUM_UNITS
            sorter.Add(UnitFamily(i).FamilyName, i)
        Next

        For Each sKey As String In sorter.Keys
            Dim Index As Integer = sorter(sKey)
            Dim numInSet As Integer
            numInSet = UnitFamily(Index).NumUnits
            For x = 1 To numInSet
                Dim customName As String = ""
                If Not (UnitFamily(Index).UnitType(x).AlternateUnit = UnitFamily(Index).UnitType(x).Name) Then
                    customName = UnitFamily(Index).UnitType(x).AlternateUnit
                End If
                ' A unit whose custom name equals its base name gets an empty third field. For
                ' example, family "Length Units", unit "ft" and custom name "feet" give "Length
                ' Units,ft,feet".
                dataLine = sKey & ","
                dataLine = dataLine & UnitFamily(Index).UnitType(x).Name & "," & customName
                filewriter.WriteLine(dataLine)
                filewriter.Flush()
            Next
        Next
        filewriter.Close()
    End Sub

    Private Sub BTN_LoadFromCSV_Click(sender As Object, e As EventArgs) Handles BTN_LoadFromCSV.Click

        'Set up arguments for the common dialog function
        Dim dialogTitle, filterStr, defaultExt, initDir As String
        Dim response As String
        Dim result As DialogResult
        Dim outputFileName As Object

        dialogTitle = "Load Custom Unit Name List"
        filterStr = "CSV (*.csv)|*.csv"
        defaultExt = "csv"
        initDir = ""
        result = DisplayOpenFileDialog(dialogTitle, filterStr, defaultExt, initDir, outputFileName, Nothing)

        If result = System.Windows.Forms.DialogResult.OK Then
            ' The grid is rebuilt after reading so the shown family reflects the loaded names.
            ReadCustomUnitCSV(FORMMDI.CMDialogOpen.FileName)
            updateCustomUnitGrid()
        End If

    End Sub
End Class
