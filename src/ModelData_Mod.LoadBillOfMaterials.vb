' Builds a text bill of materials in a ListBox: an optional clear or spacer line, an optional
' header, a pipe section from CreatePipeInfo, then one section per component category in a fixed
' order. Every section shares one string buffer, InfoString, which is re-created before each
' Create...Data call. That call fills entries from index 1 and reports how many it wrote through
' InfoIndex. DisplayData then turns each run of equal adjacent entries into a single tab-separated
' line ending in a quantity. Option Compare Text makes every string "=" and Select Case match in
' this file case-insensitive, so both the component-name cases and the duplicate counting ignore
' case.
Option Compare Text

Partial Module ModelData_Mod

    ''' <summary>
    ''' Appends the report to LocalList; with ClearList False the existing items stay and a single "
    ''' " spacer separates them from the new report. A section appears when NumberOfComponentTypes
    ''' reports a positive count for its code or, for some sections, when CreatePipeInfo set the
    ''' matching MyListType flag.
    ''' </summary>
    Friend Sub LoadBillOfMaterials(ByRef LocalList As System.Windows.Forms.ListBox, ByVal ClearList As Boolean, ByVal ShowHeader As Boolean)

        ' InfoString(CompCount) has slots 0 to 10000. The loops start at 1 and also read slot
        ' InfoIndex + 1, so every filler must keep InfoIndex below CompCount or that lookahead
        ' leaves the array.
        Const CompCount As Integer = 10000
        Dim InfoString(CompCount) As String
        Dim InfoIndex As Integer
        Dim i As Integer
        Dim NumIdent As Integer
        Dim FirstIndex As Integer
        Dim [CType] As Integer
        ' Code passed through to the bend, valve, check valve and general component fillers,
        ' chosen per loss-type name in the Select Case blocks; every name not matched by a
        ' specific case gets -1.
        Dim HasFlanges As Integer
        Dim ComponentName As String
        Dim LType As Integer
        ' Reused as a "heading already written" flag by the control valve, area change and general
        ' component sections. Each resets it before its passes, so the heading appears once, and
        ' only if some pass yields entries.
        Dim OtherControlValves As Boolean
        ' Slots 0 to 7, set by CreatePipeInfo. The code reads 0 (area changes), 1 (elbows), 2
        ' (valves), 3 (check valves), 4 (orifices) and 6 (tees, screens and general components);
        ' each forces its section on even with a zero count.
        Dim MyListType(7) As Boolean

        If ClearList Then
            LocalList.Items.Clear()
        Else
            ' Spacer only; nothing is cleared, so repeated calls stack reports one after another.
            LocalList.Items.Add(" ")
        End If

        If ShowHeader Then
            LocalList.Items.Add("")
            LocalList.Items.Add("***** Bill of Materials *****")
            LocalList.Items.Add("")
        End If

        ' Fills InfoString from index 1, sets InfoIndex to the number of entries and sets the
        ' MyListType flags read by the later sections; any slot it leaves unset is still Nothing,
        ' since InfoString was only just declared.
        CreatePipeInfo(InfoString, InfoIndex, MyListType)
        With LocalList

            NumIdent = 1
            ' Pipe lines follow extra rules not in DisplayData: the first entry and any entry
            ' after a blank one are written as-is, as are the pipe segment and total length lines;
            ' other entries are run-length counted. Example: "A", "", "B", "2 in", "2 in", "3 in"
            ' gives "A", " ", "B", tab "2 in" tab "2", tab "3 in" tab "1".
            For i = 1 To InfoIndex
                ' Every slot from 1 to InfoIndex must hold a string here, since Length is read on
                ' it and, in the next test, on the slot before it.
                If InfoString(i).Length = 0 Then
                    .Items.Add(" ")
                ElseIf i = 1 OrElse InfoString(i - 1).Length = 0 Then
                    NumIdent = 1
                    .Items.Add(InfoString(i))
                ElseIf InfoString(i).IndexOf("Number of Pipe Segments") >= 0 Then
                    .Items.Add(InfoString(i))
                ElseIf InfoString(i).IndexOf("Total Length of Pipe") >= 0 Then
                    .Items.Add(InfoString(i))
                ElseIf InfoString(i) = InfoString(i + 1) Then
                    NumIdent = NumIdent + 1
                Else
                    ' Str gives a positive number a leading blank (3 becomes " 3"), which Trim
                    ' removes; the resulting line is tab, entry, tab, count.
                    .Items.Add(vbTab & InfoString(i) & vbTab & Str((NumIdent)).Trim)
                    NumIdent = 1
                End If
            Next i

            ' The heading is written as soon as this test passes, so it can stand alone if no loss
            ' type produces entries; the control valve, screen and general component sections
            ' instead wait for entries.
            If NumberOfComponentTypes(JunctionTypeEnum.ELBOW) > 0 Or MyListType(1) = True Then
                .Items.Add(" ")
                .Items.Add("-- Elbows --")
                ' LType 0 is the pseudo-type "None"; 1 to NumTypes take the names registered in
                ' AddLossMgr(1), so one pass runs per registered type plus one for "None".
                For LType = 0 To AddLossMgr(1).NumTypes
                    If LType = 0 Then
                        ComponentName = "None"
                    Else
                        ComponentName = AddLossMgr(1).TypeName(LType)
                    End If
                    ' Matching is case-insensitive under Option Compare Text. A registered type
                    ' itself named "None" would get the same code as LType 0 and produce a second
                    ' "None" pass.
                    Select Case ComponentName
                        Case "None"
                            [CType] = JunctionTypeEnum.ELBOW
                            HasFlanges = 3
                        Case "Standard Threaded"
                            [CType] = JunctionTypeEnum.ELBOW
                            HasFlanges = 1
                        Case "Mitre"
                            [CType] = JunctionTypeEnum.ELBOW
                            HasFlanges = 2
                        Case "Smooth Flanged"
                            [CType] = JunctionTypeEnum.ELBOW
                            HasFlanges = 0
                        Case Else
                            [CType] = JunctionTypeEnum.ELBOW
                            HasFlanges = -1
                    End Select
                    ' ReDim without Preserve resets the buffer to all Nothing. Otherwise a stale
                    ' entry left at InfoIndex + 1 by the previous section, if equal to the new
                    ' last entry, would make the lookahead hold that last run back, and it would
                    ' never be written.
                    ReDim InfoString(CompCount)
                    CreateBendData(InfoString, InfoIndex, HasFlanges, ComponentName)
                    ' Empty subgroups are skipped. The Total shown is InfoIndex, the number of
                    ' buffer entries, so five identical entries show "Total= 5" above one line
                    ' ending in 5.
                    If InfoIndex > 0 Then
                        ' Blank type names are labelled "User Specified"; the "None" pass keeps
                        ' its literal name.
                        If EmptyString(ComponentName) Then
                            .Items.Add("User Specified")
                        Else
                            .Items.Add(ComponentName)
                        End If
                        .Items.Add("Total= " & ToSTR(InfoIndex))
                        DisplayData(LocalList, InfoString, InfoIndex)
                    End If
                Next LType
            End If

            ' Shares flag 6 with the screen and general component sections, so setting that flag
            ' forces all three.
            If NumberOfComponentTypes(7) > 0 Or MyListType(6) = True Then
                .Items.Add(" ")
                .Items.Add("-- Tees --")
                ReDim InfoString(CompCount)
                CreateTeeData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If


            ' The branch, dead end and spray sections have no MyListType flag and depend only on
            ' the component count.
            If NumberOfComponentTypes(1) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Branches --")
                ReDim InfoString(CompCount)
                CreateBranchData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(11) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Dead Ends --")
                ReDim InfoString(CompCount)
                CreateDeadEndData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(16) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Spray Discharge Exits --")
                ReDim InfoString(CompCount)
                CreateSprayData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If

            If NumberOfComponentTypes(JunctionTypeEnum.VALVE) > 0 Or MyListType(2) = True Then
                .Items.Add(" ")
                .Items.Add("-- Valves --")
                ' Same pass structure as the elbows, over AddLossMgr(2); only "None" gets code 1,
                ' and every named type gets -1.
                For LType = 0 To AddLossMgr(2).NumTypes
                    If LType = 0 Then
                        ComponentName = "None"
                    Else
                        ComponentName = AddLossMgr(2).TypeName(LType)
                    End If
                    Select Case ComponentName
                        Case "None"
                            [CType] = JunctionTypeEnum.VALVE
                            HasFlanges = 1
                        Case Else
                            [CType] = JunctionTypeEnum.VALVE
                            HasFlanges = -1
                    End Select
                    ReDim InfoString(CompCount)
                    CreateValveData(InfoString, InfoIndex, HasFlanges, ComponentName)
                    If InfoIndex > 0 Then
                        If EmptyString(ComponentName) Then
                            .Items.Add("User Specified")
                        Else
                            .Items.Add(ComponentName)
                        End If
                        .Items.Add("Total= " & ToSTR(InfoIndex))
                        DisplayData(LocalList, InfoString, InfoIndex)
                    End If
                Next LType
            End If

            ' Three passes, selected by 0, 1 and 2 and labelled PRV's, PSV's and FCV's. The first
            ' pass with entries writes the heading, so a category whose passes are all empty adds
            ' nothing.
            If NumberOfComponentTypes(9) > 0 Then
                OtherControlValves = False
                ReDim InfoString(CompCount)
                CreateControlValveData(InfoString, InfoIndex, 0)
                If InfoIndex > 0 Then
                    If OtherControlValves = False Then
                        .Items.Add(" ")
                        .Items.Add("-- Control Valves --")
                        OtherControlValves = True
                    End If
                    .Items.Add("PRV's")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If

                ReDim InfoString(CompCount)
                CreateControlValveData(InfoString, InfoIndex, 1)
                If InfoIndex > 0 Then
                    If OtherControlValves = False Then
                        .Items.Add(" ")
                        .Items.Add("-- Control Valves --")
                        OtherControlValves = True
                    End If
                    .Items.Add("PSV's")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If

                ReDim InfoString(CompCount)
                CreateControlValveData(InfoString, InfoIndex, 2)
                If InfoIndex > 0 Then
                    If OtherControlValves = False Then
                        .Items.Add(" ")
                        .Items.Add("-- Control Valves --")
                        OtherControlValves = True
                    End If
                    .Items.Add("FCV's")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(10) > 0 Or MyListType(3) = True Then
                .Items.Add(" ")
                .Items.Add("-- Check Valves --")
                ' Check valves loop over AddLossMgr(3); "None" gets code 3 and named types get -1.
                For LType = 0 To AddLossMgr(3).NumTypes
                    If LType = 0 Then
                        ComponentName = "None"
                    Else
                        ComponentName = AddLossMgr(3).TypeName(LType)
                    End If
                    Select Case ComponentName
                        Case "None"
                            [CType] = JunctionTypeEnum.VALVE
                            HasFlanges = 3
                        Case Else
                            [CType] = JunctionTypeEnum.VALVE
                            HasFlanges = -1
                    End Select
                    ReDim InfoString(CompCount)
                    CreateCheckValveData(InfoString, InfoIndex, HasFlanges, ComponentName)
                    If InfoIndex > 0 Then
                        If EmptyString(ComponentName) Then
                            .Items.Add("User Specified")
                        Else
                            .Items.Add(ComponentName)
                        End If
                        .Items.Add("Total= " & ToSTR(InfoIndex))
                        DisplayData(LocalList, InfoString, InfoIndex)
                    End If
                Next LType
            End If
            If NumberOfComponentTypes(27) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Three-Way Valves --")
                ReDim InfoString(CompCount)
                CreateThreeWayValveData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            ' The heading is unconditional here; passes 1 and 2 are labelled internal and at exit,
            ' and each is skipped when empty.
            If NumberOfComponentTypes(21) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Relief Valves --")
                ReDim InfoString(CompCount)
                CreateReliefValveData(InfoString, InfoIndex, 1)
                If InfoIndex > 0 Then
                    .Items.Add("Relief Valves Internal")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
                ReDim InfoString(CompCount)
                CreateReliefValveData(InfoString, InfoIndex, 2)
                If InfoIndex > 0 Then
                    .Items.Add("Relief Valves at Exit")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(12) > 0 Or MyListType(4) = True Then
                .Items.Add(" ")
                .Items.Add("-- Orifices --")
                ReDim InfoString(CompCount)
                CreateOrificeData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            ' Unlike the neighbouring sections, the heading waits until entries exist, so a screen
            ' section that is forced but empty prints nothing.
            If NumberOfComponentTypes(14) > 0 Or MyListType(6) = True Then
                ReDim InfoString(CompCount)
                CreateScreenData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add(" ")
                    .Items.Add("-- Screens --")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If

            If NumberOfComponentTypes(13) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Venturis --")
                ReDim InfoString(CompCount)
                CreateVenturiData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If

            ' Pass 2 runs first and is labelled Contractions, then pass 1 is labelled Expansions;
            ' the reused flag gives the two passes one shared heading.
            If NumberOfComponentTypes(5) > 0 Or MyListType(0) = True Then
                OtherControlValves = False
                ReDim InfoString(CompCount)
                CreateAreaChangeData(InfoString, InfoIndex, 2)
                If InfoIndex > 0 Then
                    If OtherControlValves = False Then
                        .Items.Add(" ")
                        .Items.Add("-- Area Changes --")
                        OtherControlValves = True
                    End If
                    .Items.Add("Contractions")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
                ReDim InfoString(CompCount)
                CreateAreaChangeData(InfoString, InfoIndex, 1)
                If InfoIndex > 0 Then
                    If OtherControlValves = False Then
                        .Items.Add(" ")
                        .Items.Add("-- Area Changes --")
                        OtherControlValves = True
                    End If
                    .Items.Add("Expansions")
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(15) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Heat Exchangers --")
                ReDim InfoString(CompCount)
                CreateHexData(InfoString, InfoIndex)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(JunctionTypeEnum.GENCOMP) > 0 Or MyListType(6) = True Then
                OtherControlValves = False
                ' One pass per type in AddLossMgr(6) plus "None"; the general component heading is
                ' deferred until the first pass with entries.
                For LType = 0 To AddLossMgr(6).NumTypes
                    If LType = 0 Then
                        ComponentName = "None"
                    Else
                        ComponentName = AddLossMgr(6).TypeName(LType)
                    End If
                    Select Case ComponentName
                        Case "None"
                            [CType] = JunctionTypeEnum.GENCOMP
                            HasFlanges = 0
                        ' Registered types named "Screen" or "Tee" are renamed "None" with code
                        ' -1, so their pass is labelled "None" rather than by its own name. It
                        ' stays distinct from the LType 0 pass, which sends "None" with code 0.
                        Case "Screen"
                            ComponentName = "None"
                            [CType] = JunctionTypeEnum.GENCOMP
                            HasFlanges = -1
                        Case "Tee"
                            ComponentName = "None"
                            [CType] = JunctionTypeEnum.GENCOMP
                            HasFlanges = -1
                        Case Else
                            [CType] = JunctionTypeEnum.GENCOMP
                            HasFlanges = -1
                    End Select
                    ReDim InfoString(CompCount)
                    CreateGenCompData(InfoString, InfoIndex, HasFlanges, ComponentName)
                    If InfoIndex > 0 Then
                        If OtherControlValves = False Then
                            .Items.Add(" ")
                            .Items.Add("-- General Components --")
                            OtherControlValves = True
                        End If
                        If EmptyString(ComponentName) Then
                            .Items.Add("User Specified")
                        Else
                            .Items.Add(ComponentName)
                        End If
                        .Items.Add("Total= " & ToSTR(InfoIndex))
                        DisplayData(LocalList, InfoString, InfoIndex)
                    End If
                Next LType
            End If
            If NumberOfComponentTypes(17) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Pumps --")
                ReDim InfoString(CompCount)
                ' CreateMiscData takes the same code as the gating count, here 17; the jet pump
                ' and reservoir sections pass 18 and 2.
                CreateMiscData(InfoString, InfoIndex, 17)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If
            If NumberOfComponentTypes(18) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Jet Pumps --")
                ReDim InfoString(CompCount)
                CreateMiscData(InfoString, InfoIndex, 18)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If


            If NumberOfComponentTypes(2) > 0 Then
                .Items.Add(" ")
                .Items.Add("-- Reservoirs --")
                ReDim InfoString(CompCount)
                CreateMiscData(InfoString, InfoIndex, 2)
                If InfoIndex > 0 Then
                    .Items.Add("Total= " & ToSTR(InfoIndex))
                    DisplayData(LocalList, InfoString, InfoIndex)
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Shared formatter for every section after the pipes: it run-length counts adjacent equal
    ''' entries from 1 to InfoIndex and writes each run as tab, entry, tab, count. It reads one slot
    ''' past InfoIndex, so the caller's buffer must reach that slot and be cleared beyond its
    ''' entries.
    ''' </summary>
    Private Sub DisplayData(ByRef LocalList As System.Windows.Forms.ListBox, ByRef InfoString() As String, ByRef InfoIndex As Integer)

        Dim i As Integer
        Dim NumIdent As Integer

        NumIdent = 1
        For i = 1 To InfoIndex
            ' Both blank and Nothing entries become a " " spacer line.
            If String.IsNullOrEmpty(InfoString(i)) Then
                LocalList.Items.Add(" ")
                NumIdent = 1
            ElseIf InfoString(i) = InfoString(i + 1) Then
                NumIdent = NumIdent + 1
            Else
                LocalList.Items.Add(vbTab & InfoString(i) & vbTab & Str((NumIdent)).Trim)
                NumIdent = 1
            End If
        Next i

    End Sub

End Module
