' Builds the lists and grids behind a color map panel: LoadColorMapList picks which parameter
' codes to offer for the current application number, and LoadParamGridGroupFromParamObject fills
' the checkbox grid GRD_AvailableParameters with a header and one row per visible parameter of a
' group. Before loading a group, the loader asks GetNumObjType whether the model has any objects
' of that kind. After adding rows, it uses GetGroupHeaderRowFromChildRow to walk back up to the
' group's header and clear its check. Each group that passes the object check is recorded in the
' shared ParamGroupAvailable list, while the remaining routines only set grid layout and headings.
' Option Compare Text makes = comparisons between strings in this file ignore case.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class WorkspaceLayers_ColorMap_Form
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Registers the color map parameter choices for the running application. The first Select Case
    ''' adds steady pipe parameters, and slurry ones when enabled. The second adds pipe transient
    ''' parameters, and an application number matched by neither adds nothing. Each entry is handed
    ''' to SetColorMapParamListItem as a code paired with its group, and the calls are made in
    ''' exactly the order written.
    ''' </summary>
    Private Sub LoadColorMapList()

        Dim CodeNum As Integer
        Dim AppName As String
        Dim AppNum As Integer

        AppName = ""
        AppNum = GetAppNumber(AppName)

        ' Applications 6, 16 and 20 share the longest pipe list, 1 and 11 share a shorter one, and
        ' 9 has its own; any other number adds no pipe parameters here.
        Select Case AppNum
            Case 6, 16, 20
                CodeNum = 1
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 2
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 4
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 5
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 6
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 8
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 9
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 11
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 12
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 14
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 15
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 17
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 18
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 19
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 20
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 21
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 22
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 23
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 24
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 25
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 32
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 33
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 35
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 36
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 38
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 39
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 40
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 42
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 43
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 45
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 50
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 51
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 53
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 54
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 59
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 60
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 62
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 63
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 65
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 66
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 69
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 70
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 71
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 72
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 73
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 75
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 76
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 78
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 79
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 80
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                ' The codes are not in ascending order (168 sits between 80 and 81, and 123 to 126
                ' come after 167), so the calls follow this written sequence rather than numeric
                ' order.
                CodeNum = 168
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 81
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 83
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 84
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 85
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 86
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 87
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 88
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 93
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 94
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 96
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 97
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 102
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 103
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 104
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 107
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 135
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 136
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 137
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 152
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 153
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 165
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 166
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 167
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 123
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 124
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 125
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 126
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
            ' Applications 1 and 11 get a subset of the pipe codes in their own order, starting
            ' with 104, plus 89, 7 and 3, which the list above does not contain.
            Case 1, 11
                CodeNum = 104
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 23
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 69
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 70
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 103
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 102
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 81
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 22
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 8
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 9
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 14
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 15
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 11
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 12
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 89
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 38
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 35
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 36
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 7
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 3
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 153
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 165
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 166
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 167
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                ' Slurry codes 2 through 90 are added only for application 1, and only when
                ' SSLEnabled is set. For example, AppNum = 11 with SSLEnabled True adds no slurry
                ' entries from this branch.
                If AppNum = 1 AndAlso SSLEnabled Then
                    For n As Integer = 2 To 90
                        SetColorMapParamListItem(n, OutputParamGroupEnum.paramGroupSlurry)
                    Next n
                End If
            ' Application 9 uses the application 1 and 11 list without 69, 70, 81, 38, 35, 36, 153
            ' and 165 through 167.
            Case 9
                CodeNum = 104
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 23
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 103
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 102
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 22
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 8
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 9
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 14
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 15
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 11
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 12
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 89
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 7
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                CodeNum = 3
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipe)
                ' Unlike the branch above, application 9 gets slurry codes 2 through 90 whenever
                ' SSLEnabled is set, with no further check of the application number.
                If SSLEnabled Then
                    For n As Integer = 2 To 90
                        SetColorMapParamListItem(n, OutputParamGroupEnum.paramGroupSlurry)
                    Next n
                End If
        End Select

        ' This is a separate Select Case so that applications 9 and 20, already given pipe
        ' parameters above, also receive transient parameters afterwards.
        Select Case AppNum
            ' Application 9 gets a fixed transient set: codes 1 through 14 in order, then 53, then
            ' 31.
            Case 9
                CodeNum = 1
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 2
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 3
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 4
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 5
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 6
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 7
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 8
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 9
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 10
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 11
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 12
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 13
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)
                CodeNum = 14
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)

                CodeNum = 53
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)

                CodeNum = 31
                SetColorMapParamListItem(CodeNum, OutputParamGroupEnum.paramGroupPipeTransient)

            ' Application 20 takes its transient list from the PipeTransOutputParams table rather
            ' than a fixed list, so which entries appear depends on the current cavitation and
            ' slurry settings.
            Case 20

                ' Only table indexes 1 through 57 are examined.
                For iTransOutputParam As Integer = 1 To 57
                    Dim outputParam As OutputParameter = PipeTransOutputParams(iTransOutputParam)

                    Dim showparam As Boolean

                    ' An entry is shown when it needs no special option, or when the option it
                    ' needs is active. Cavitation and QAVOL need cavitation to be modeled, DSMOD
                    ' needs the discrete incremental cavitation model, and Settling needs settling
                    ' slurry mode; any other SpecialOptions value hides the entry. For example, a
                    ' DSMOD entry stays hidden when cavitation is modeled with a different model.
                    showparam = (outputParam.SpecialOptions = PipeTransientOptions.None) OrElse
                                (outputParam.SpecialOptions = PipeTransientOptions.Cavitation AndAlso TransientControl.IsCavitationModeled) OrElse
                                (outputParam.SpecialOptions = PipeTransientOptions.DSMOD AndAlso TransientControl.CavitationModel = eCavitationModel.DiscreteIncremental) OrElse
                                (outputParam.SpecialOptions = PipeTransientOptions.Settling AndAlso IsSettlingSlurryMode()) OrElse
                                (outputParam.SpecialOptions = PipeTransientOptions.QAVOL AndAlso TransientControl.IsCavitationModeled)

                    If showparam Then
                        ' The exclusion tests the entry's ID, while the item registered below uses
                        ' the loop index, so the ID and the table position are handled as separate
                        ' numbers.
                        If outputParam.ID = 15 Then
                            'Do not add CAV as it causes scaling problems and is an unstable parameter anyway
                        Else
                            SetColorMapParamListItem(iTransOutputParam, OutputParamGroupEnum.paramGroupPipeTransient)
                        End If
                    End If

                    outputParam = Nothing
                Next iTransOutputParam

        End Select
    End Sub

    ''' <summary>
    ''' Resets a grid to an empty three-column outline layout with no fixed rows or columns, ready
    ''' for rows to be appended one at a time.
    ''' </summary>
    Private Sub Initialize_GRD_Results(ByVal GRD As RENVEVIAGrid)
        With GRD
            .Clear()

            'Set Flag
            .AllowEditing = True

            ' With no fixed rows, row 0 is an ordinary data row, so code that appends rows can
            ' address the newest one as Rows - 1 with no header offset.
            .FixedCols = 0
            .FixedRows = 0

            .Rows = 0
            .Cols = 3

            ' Cell buttons are drawn at all times, not only on the current cell.
            .ShowButtons = ShowButtonsEnum.Always

            ' Outline merging, with the tree drawn in column 0 and symbol buttons in the outline
            ' bar, lets header rows group the rows beneath them so they can be expanded and
            ' collapsed.
            .MergeCells = MergeSettings.flexMergeOutline
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
            ' Editing is switched on for the whole grid above, but columns 0 and 1 are then
            ' locked, leaving column 2 as the only editable column.
            .ColumnCollection(0).AllowEditing = False
            .ColumnCollection(1).AllowEditing = False
            .ColumnCollection(2).AllowEditing = True
        End With

    End Sub

    ''' <summary>
    ''' Adds one group of parameters to GRD_AvailableParameters: a header row, then one checkbox row
    ''' per parameter that passes the filters, ordered by display name. Each row is added with the
    ''' string "group number|parameter index" and keeps the parameter's unit index in column 2.
    ''' ParamGroup is read from index 1 up to NumParams, so the array needs at least NumParams + 1
    ''' elements.
    ''' </summary>
    Private Sub LoadParamGridGroupFromParamObject(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal ParamGroup() As OutputParameter, ByVal isInputParam As Boolean, ByVal isPipe As Boolean)

        Dim Index As Integer

        ' A group whose kind of object is absent from the model is skipped entirely: it gets no
        ' header and no rows, and it is not recorded in ParamGroupAvailable. Pipe and junction
        ' groups always pass, because GetNumObjType returns 1 for them.
        If GetNumObjType(GroupEnum) = 0 Then Exit Sub

        ' The header is added before any row, so the upward header search at the end reaches this
        ' group's header rather than an earlier group's.
        If NumParams > 0 Then
            Call AddCheckBoxGridHeaderSection(GRD_AvailableParameters, GroupName, 0, 0, True, False)
        End If

        ' The list is keyed by display name, so rows come out in key order rather than parameter
        ' index order. Each value is the group number and parameter index joined by "|"; for
        ' example, group value 3 with n = 5 gives "3|5".
        Dim dictTempResults As New SortedList(Of String, String)
        ' Holds the unit type index for each key, using the same possibly space-padded keys as
        ' dictTempResults, so each row's unit can be looked up by its row key.
        Dim dictunit As New SortedList(Of String, Integer)
        ' Collects only the second and later occurrences of a repeated name, as
        ' "name|group|index", for the log written below.
        Dim listTempDisplayLabels As New List(Of String)

        For n As Integer = 1 To NumParams
            With ParamGroup(n)
                ' A parameter is listed only when its DisplayStatus is zero or more, when its
                ' InputType flag is set (for input groups only), and when its name is a key of
                ' GroupEnumByParameterName. The And here does not short-circuit, so the input
                ' check is evaluated even when DisplayStatus is negative.
                If .DisplayStatus >= 0 And (If(isInputParam, .InputType, True)) AndAlso GroupEnumByParameterName.Keys.Contains(ParamGroup(n).OutputCtrlName) Then
                    ' Parameters that IsNameParam flags for this group are left out even when they
                    ' pass the filters above.
                    If IsNameParam(GroupEnum, n) Then
                        Continue For
                    End If
                    ' A parameter with an already used display name gets trailing spaces added to
                    ' its key until it is unique, so all get rows and all names read the same in
                    ' the grid.
                    If dictTempResults.ContainsKey(.OutputCtrlName) Then
                        ' For example, a third parameter named "Flow" finds "Flow" and "Flow "
                        ' already taken, so the loop grows its key to "Flow  " with two spaces.
                        Dim dupKey As String = .OutputCtrlName + " "
                        Do While dictTempResults.ContainsKey(dupKey)
                            dupKey &= " "
                        Loop
                        dictTempResults.Add(dupKey, CInt(GroupEnum).ToString() + "|" + n.ToString())
                        ' The log entry keeps the unpadded name plus group and index, so the
                        ' repeated parameters can still be told apart in the log.
                        listTempDisplayLabels.Add(.OutputCtrlName + "|" + CInt(GroupEnum).ToString() + "|" + n.ToString())

                        dictunit.Add(dupKey, .UnitType)
                    Else
                        ' The first parameter with a given name always keeps the plain name as its
                        ' key and is never logged.
                        dictTempResults.Add(.OutputCtrlName, CInt(GroupEnum).ToString() + "|" + n.ToString())
                        dictunit.Add(.OutputCtrlName, .UnitType)
                    End If
                End If
            End With
        Next n

        Dim tempcheckstr As String = ""

        For Each entry As String In listTempDisplayLabels
            tempcheckstr = tempcheckstr & entry & vbCrLf
        Next

        ' The repeated names are joined one per line and passed to WriteLog wrapped in an
        ' Exception, only when at least one was found; loading continues either way.
        If listTempDisplayLabels.Count > 0 Then WriteLog(New Exception("Display Text Duplicate Parameters: " + tempcheckstr))

        'Loop all the dictionary items that we have of the results we are returning and set the values in the grid
        For Each kvp As KeyValuePair(Of String, String) In dictTempResults
            ' The lines below rely on the row just added being the grid's last row, addressing it
            ' as Rows - 1.
            Call AddCheckBoxGridRow(GRD_AvailableParameters, kvp.Key, 0, 0, 0, "", True, kvp.Value)

            With GRD_AvailableParameters

                ' A unit index of -1 marks a parameter with no unit; in that case no unit text is
                ' written, but -1 is still stored as cell data below.
                Index = dictunit(kvp.Key)

                If Index > -1 Then
                    'We Must store the value displayed in the UNIT COLUMN and in the UNIT ROW, when we change the Unit index we update only the UnitColumn and UniteType
                    .TextMatrix(.Rows - 1, 2) = GetCustomDisplayUnit(Index, ParameterData.PreferredUnits(Index))
                End If

                ' The unit index is stored as cell data in column 2 for every row, -1 included,
                ' separately from the unit text shown in that cell.
                .Cell(CellPropertySettings.flexcpData, .Rows - 1, 2) = Index

                ' Every new row starts unchecked.
                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CheckEnum.None
            End With
        Next

        ' The search for the header starts one row above the last row. So this needs at least one
        ' child row under the new header. If every parameter was filtered out, there is no child
        ' row, so the header check is left as it is.
        If dictTempResults.Count > 0 Then GRD_AvailableParameters.Cell(CellPropertySettings.flexcpChecked, GetGroupHeaderRowFromChildRow(GRD_AvailableParameters, GRD_AvailableParameters.Rows - 1), 0) = CheckEnum.None

        ' The group is recorded even when NumParams is 0 or every parameter was filtered out, as
        ' long as GetNumObjType did not return 0.
        ParamGroupAvailable.Add(GroupEnum)

    End Sub


    Private Sub LoadParamGridGroupFromParamObjectTransient(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal ParamGroup() As OutputParameter, ByVal isPipe As Boolean)

        If GetNumObjType(GroupEnum) = 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Returns how many model objects exist for a group's kind, where 0 means the group is skipped
    ''' by the loader. Pipe groups, junction groups and the two special groups count as 1 without
    ''' looking at the model. Pump, valve, heat exchanger and tank groups count the matching
    ''' junctions in JctObj from 1 to MaxJctIndex.
    ''' </summary>
    Private Function GetNumObjType(ByVal GroupEnum As OutputParamGroupEnum)

        Select Case GroupEnum
            Case OutputParamGroupEnum.paramGroupPipeSpecial, OutputParamGroupEnum.paramGroupJctSpecial
                GetNumObjType = 1
            Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient, OutputParamGroupEnum.paramGroupPipeHT, OutputParamGroupEnum.paramGroupSlurry, OutputParamGroupEnum.paramGroupSlurryTransient, OutputParamGroupEnum.paramGroupPipeSizing
                GetNumObjType = 1
            Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                GetNumObjType = 1
            ' Each summary group shares a case with its transient group, so both are shown or
            ' hidden together. For example, a model with two pump junctions gives 2 for both pump
            ' groups.
            Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient
                Dim PumpCount As Integer = 0
                ' Junctions are read from index 1 through MaxJctIndex; when MaxJctIndex is 0 the
                ' loop does not run and the count stays 0.
                For JctCounter As Integer = 1 To MaxJctIndex
                    If JctObj(JctCounter).JctType = JunctionTypeEnum.PUMP Then
                        PumpCount += 1
                    End If
                Next
                GetNumObjType = PumpCount
            Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient
                Dim ValveCount As Integer = 0
                For JctCounter As Integer = 1 To MaxJctIndex
                    ' Six junction types count as valves: plain, control, check, relief, three-way
                    ' and air valves. Or evaluates every comparison for each junction.
                    If JctObj(JctCounter).JctType = JunctionTypeEnum.VALVE Or JctObj(JctCounter).JctType = JunctionTypeEnum.CONTROL_VALVE Or JctObj(JctCounter).JctType = JunctionTypeEnum.CHECK_VALVE Or JctObj(JctCounter).JctType = JunctionTypeEnum.RELIEF_VALVE Or JctObj(JctCounter).JctType = JunctionTypeEnum.THREE_WAY_VALVE Or JctObj(JctCounter).JctType = JunctionTypeEnum.AIR_VALVE Then
                        ValveCount += 1
                    End If
                Next
                GetNumObjType = ValveCount
            Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient
                Dim HEXCount As Integer = 0
                For JctCounter As Integer = 1 To MaxJctIndex
                    If JctObj(JctCounter).JctType = JunctionTypeEnum.HEAT_EXCH Then
                        HEXCount += 1
                    End If
                Next
                GetNumObjType = HEXCount
            Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient
                Dim TankCount As Integer = 0
                For JctCounter As Integer = 1 To MaxJctIndex
                    If JctObj(JctCounter).JctType = JunctionTypeEnum.TANK Then
                        TankCount += 1
                    End If
                Next
                GetNumObjType = TankCount
        End Select

    End Function

    ''' <summary>
    ''' Walks upward from the row just above ChildRow and returns the first row whose RowData equals
    ''' "0", the marker this search treats as a header. Such a row must exist above ChildRow for the
    ''' loop to end. For example, ChildRow 7 with the marker at row 3 checks rows 6, 5, 4 and 3 and
    ''' returns 3; a header directly above the child is returned at once as ChildRow - 1.
    ''' </summary>
    Private Function GetGroupHeaderRowFromChildRow(ByVal GRD As RENVEVIAGrid, ByVal ChildRow As Integer) As Integer

        Dim RowCount As Integer

        RowCount = ChildRow - 1
        Do Until GRD.RowData(RowCount) = "0"
            RowCount = RowCount - 1
        Loop

        Return RowCount

    End Function

    ''' <summary>
    ''' Writes the two heading cells in row 0 of GRD_ColorMap. Column 2 shows the selected
    ''' parameter's label with its unit in parentheses beneath it, and column 3 shows the localized
    ''' words for pipe and color on two lines. Column widths are then reset, and column 0 is hidden.
    ''' </summary>
    Private Sub SetColorMapGridHeading()

        Dim strTemp As String
        Dim UnitsStr As String

        ' Errors are suppressed only when EXE_Mode is set; otherwise any error raised while
        ' updating the heading reaches the caller.
        If EXE_Mode Then On Error Resume Next

        strTemp = LBL_SelectedParam.Text

        With CMB_Units
            ' The unit line is added only when the unit box is enabled and has a selection. For
            ' example, label "Velocity" with unit "m/s" gives "Velocity", a line break, then
            ' "(m/s)"; with nothing selected the heading is just "Velocity".
            If .Enabled And .SelectedIndex >= 0 Then
                UnitsStr = .Text.Trim()
                strTemp = strTemp & vbCrLf & "(" & UnitsStr & ")"
            End If
        End With

        With GRD_ColorMap
            ' Row 0 is made taller so the two-line headings fit.
            .RowHeight(0) = 30

            .Cell(CellPropertySettings.flexcpText, 0, 2) = strTemp
            strTemp = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Color", "", "", "", "", "", "")
            .Cell(CellPropertySettings.flexcpText, 0, 3) = strTemp
            ' Columns are auto-sized first and the fixed widths applied afterwards, so auto-sizing
            ' cannot undo the hidden column 0 or the width of 35 for column 1; the last column is
            ' then stretched to fill the remaining width.
            .AutoSizeCols()
            .ColWidth(0) = 0
            .ColWidth(1) = 35
            .ExtendLastCol = True
        End With

    End Sub


End Class
