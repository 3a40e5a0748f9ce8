' Reads an EPANET-style .inp text file in two passes and fills a fresh EPA_Info model from it. The
' first pass scans [JUNCTIONS], [RESERVOIRS], [TANKS], [PUMPS], [VALVES] and [PIPES]. For nodes
' and for pipes it finds the largest small numeric ID and collects every ID that is alphabetic or
' at least 100000; the collected IDs then get new integer numbers above those maxima, held in
' jctList and pipeList. The second pass reopens the file and walks it section by section,
' translating each ID it meets through those dictionaries before handing the values to EPAInfo.
' After the read it adjusts pumps, valves, special junction numbers, the combined junction list,
' node spacing and pipe vertices, in that order.
Partial Class EPANetFile

    'Imports an .inp file into the arrays
    Private Sub Import(ByVal file As Integer, ByVal path As String, ByVal totalLines As Integer)
        ' EPAInfo is replaced before anything is read, so an import that fails part way leaves the
        ' new, partly filled model in place rather than the previous one.
        EPAInfo = New EPA_Info
        ' Maps each renumbered node ID text (junction, reservoir, tank, pump or valve) to the
        ' integer number it is stored under. Pumps, valves, emitters, coordinates and vertices all
        ' resolve node IDs through it, and a missing key throws KeyNotFoundException into the
        ' outer Catch.
        Dim jctList As New Dictionary(Of String, Integer)
        ' Maps renumbered pipe ID text to its integer number; only [PIPES] and [VERTICES] look IDs
        ' up here.
        Dim pipeList As New Dictionary(Of String, Integer)




        ' Holds, in file order, the IDs that need renumbering. The order matters because numbers
        ' are handed out one after another in this order once the first pass ends.
        Dim jctAllList As New List(Of String)
        Dim pipeAllList As New List(Of String)
        ' p is passed as the progress counter to every ShowProgress call, and it is set back to 1
        ' at the start of each pass and each section.
        Dim p As Integer = 1
        Dim i As Integer
        ' After the first pass, j and n hold the largest small numeric pipe ID and node ID. Both
        ' start at 0, so a file with no such IDs numbers its renumbered items from 1.
        Dim j As Integer = 0
        Dim n As Integer = 0
        Dim m As Integer
        Dim linStr As String
        Dim jct As String
        ' These keep state across lines of one section. In [CURVES], curvetype, _id and _time
        ' persist until a later comment line changes them, so data lines inherit the most recent
        ' header.
        Dim curvetype As String = ""
        Dim jctname As String
        Dim _id As String = ""
        Dim _time As String = ""
        Dim _comment As String = ""

        ' These are per-pump defaults. They are reset before every pump line, so a keyword on one
        ' pump does not carry over to the next.
        Dim speed As Single = 1
        Dim power As Single = -1
        Dim pattern As String = -1
        Dim delimiter As Char = vbTab
        ' Space and tab both separate fields, and RemoveEmptyEntries collapses runs of them, so
        ' "J1   10<tab>5" splits into three items.
        Dim delimiters = New Char() {" "c, delimiter}

        ' Any exception in the body lands in the final Catch, which closes the file and reports
        ' the error. This includes a bad number conversion, a missing dictionary key, or a keyword
        ' with no value after it.
        Try


            'gets total junctions
            linStr = LineInput(file)
            ' First pass: the caller must already have opened file for input on path. This pass
            ' reads from the current position and closes the file once the ID maps are built.
            linStr = CDecimalRead(linStr)
            ' The loop relies on each branch leaving linStr holding the next unprocessed line. A
            ' section's inner loop exits with the following "[...]" header still in linStr, so
            ' that header is tested on the next outer iteration without being read again.
            Do While EOF(file) = False


                linStr = CDecimalRead(linStr)
                ' Headers are compared exactly, so a section name must appear in this case, with
                ' nothing else on the line after CDecimalRead. All five node kinds share one ID
                ' space here, so pump and valve IDs count toward n just like junctions.
                If linStr = "[JUNCTIONS]" OrElse linStr = "[RESERVOIRS]" OrElse linStr = "[TANKS]" OrElse linStr = "[PUMPS]" OrElse linStr = "[VALVES]" Then
                    Do
                        linStr = LineInput(file)
                        linStr = CDecimalRead(linStr)
                        ShowProgress("Initial File Read...", p, totalLines)

                        ' A blank line is skipped, a line starting with "[" ends the section, and
                        ' a line starting with ";" is a whole-line comment.
                        If linStr.Length > 0 Then
                            If linStr.Substring(0, 1) = "[" Then
                                Exit Do
                            End If
                            If linStr.Substring(0, 1) = ";" Then
                                Continue Do
                            End If
                            Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To lineItems.Length - 1
                                lineItems(i) = lineItems(i).Trim
                            Next
                            'tests for an alpha character in the initial character
                            If HasAlphaCharacters(lineItems(0)) Then
                                ' Alphabetic IDs are kept as text for renumbering and never affect
                                ' n.
                                jctAllList.Add(lineItems(0))
                            Else
                                ' A purely numeric ID of 100000 or more is renumbered like an
                                ' alphabetic one, so it never raises n.
                                If CDouble(lineItems(0)) >= 100000 Then
                                    jctAllList.Add(lineItems(0))
                                Else
                                    ' The string is compared with the Integer n numerically. IDs
                                    ' 2, 10 and 7 leave n at 10, whereas text order would rank "7"
                                    ' above "10".
                                    If lineItems(0) > n Then n = CInt(lineItems(0))
                                End If
                            End If
                        End If
                    Loop
                ElseIf linStr = "[PIPES]" Then
                    ' This is the same scan as the node sections, but pipe IDs go into j and
                    ' pipeAllList, so pipe numbers stay separate from node numbers.
                    Do
                        linStr = LineInput(file)
                        linStr = CDecimalRead(linStr)
                        ShowProgress("Initial File Read...", p, totalLines)

                        If linStr.Length > 0 Then
                            If linStr.Substring(0, 1) = "[" Then
                                Exit Do
                            End If
                            If linStr.Substring(0, 1) = ";" Then
                                Continue Do
                            End If
                            Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To lineItems.Length - 1
                                lineItems(i) = lineItems(i).Trim
                            Next
                            'tests for an alpha character in the initial character
                            If HasAlphaCharacters(lineItems(0)) Then
                                pipeAllList.Add(lineItems(0))
                            Else
                                If CDouble(lineItems(0)) >= 100000 Then
                                    pipeAllList.Add(lineItems(0))
                                Else
                                    ' Example: pipe IDs 3 and 40 leave j at 40, so the first
                                    ' renumbered pipe becomes 41.
                                    If lineItems(0) > j Then j = CInt(lineItems(0))
                                End If
                            End If
                        End If
                    Loop
                Else
                    ' Lines outside the scanned sections are read and discarded one at a time.
                    linStr = LineInput(file)
                    linStr = CDecimalRead(linStr)
                    ShowProgress("Initial File Read...", p, totalLines)
                End If
            Loop
            ' New numbers start one above the largest small numeric ID. Example: node IDs 1, 5,
            ' 12, "R1" and "T-2" give n = 13, so "R1" maps to 13 and "T-2" to 14, and n ends at
            ' 15.
            n += 1
            j += 1
            Try
                ' Dictionary.Add throws on a repeated key. An ID that appears twice across the
                ' node sections, for example a junction and a tank both named "A", therefore
                ' aborts the import here with the file closed.
                For Each jct In jctAllList
                    jctList.Add(jct, n)
                    n += 1
                Next
            Catch ex As Exception
                ShowMessage("Duplicate junction IDs found, model cannot be imported. Please validate this model in EPANet and make any necessary corrections before importing.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                FileClose(file)
                Exit Sub
            End Try

            ' Pipe IDs are numbered one above the largest small numeric pipe ID, in file order. A
            ' repeated pipe ID aborts the import the same way.
            Try
                For Each Pipes In pipeAllList
                    pipeList.Add(Pipes, j)
                    j += 1
                Next
            Catch ex As Exception
                ShowMessage("Duplicate pipe IDs found, model cannot be imported. Please validate this model in EPANet and make any necessary corrections before importing.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                FileClose(file)
                Exit Sub
            End Try
            ' The file is closed and reopened so the second pass starts again from the first line.
            FileClose(file)


            'reopens file and begins actual file read for info
            p = 1
            ' Second pass: each section below reads with the same pattern. It skips blank and ";"
            ' lines and stops at the next "[" line, which stays in linStr for the Select to
            ' dispatch.
            FileOpen(file, path, OpenMode.Input)
            linStr = LineInput(file)
            linStr = CDecimalRead(linStr)
            ShowProgress("Reading File...", p)

            Do While EOF(file) = False

                ' Sections not matched here fall to Case Else and are skipped line by line; this
                ' includes headers with extra spacing or different case.
                Select Case linStr
                    Case "[JUNCTIONS]"
                        'reads in junctions
                        p = 1
                        ' The EOF test lets a section that runs to the end of the file finish; the
                        ' outer loop then sees EOF and stops.
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File, [JUNCTIONS]...", p)

                            ' Fields follow the EPANET junction layout: 0 is the ID, 1 the
                            ' elevation and 2 the base demand. A trailing pattern field is not
                            ' read.
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next

                                ' If the last field starts with ";" and is longer than two
                                ' characters, it becomes the name with its first character dropped.
                                ' Example: ";Hydrant" gives "Hydrant". Any other last field
                                ' falls back to "Junction " plus the ID.
                                If lineItems(lineItems.Length - 1).Length > 2 AndAlso lineItems(lineItems.Length - 1).StartsWith(";") Then
                                    jctname = lineItems(lineItems.Length - 1).Substring(1, lineItems(lineItems.Length - 1).Length - 1)
                                Else
                                    jctname = "Junction " & lineItems(0)
                                End If
                                'an alpha ID, or a numeric ID of 100000 or more (OrElse keeps CDouble off alpha IDs)
                                If HasAlphaCharacters(lineItems(0)) OrElse CDouble(lineItems(0)) >= 100000 Then
                                    'this junction needs to be converted to numeric format

                                    m = jctList(lineItems(0))

                                    ' When the third field is already a ";" comment, demand is
                                    ' taken as 0.0. The stored number m comes from jctList, and
                                    ' the original ID text is passed last so it is kept alongside.
                                    EPAInfo.AddJct(jctname, m, CDbl(lineItems(1)), CDbl(If(lineItems(2).StartsWith(";"), 0.0, lineItems(2))), 0, lineItems(0))
                                Else
                                    ' Applying CDouble and then CInt lets an ID written as "12.0"
                                    ' still become node 12.
                                    EPAInfo.AddJct(jctname, CInt(CDouble(lineItems(0))), CDbl(lineItems(1)), CDbl(If(lineItems(2).StartsWith(";"), 0.0, lineItems(2))), 0,
                                                   lineItems(0))
                                End If

                            End If
                        Loop
                        ' n is bumped once after the whole section. When [JUNCTIONS] comes before
                        ' [PUMPS] and [VALVES], this leaves one unused number between the
                        ' first-pass numbers and the numbers later given to pumps and valves.
                        n = n + 1
                    Case "[RESERVOIRS]"
                        'reads in reservoirs
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [RESERVOIRS]...", p)

                            ' Field 1 is the reservoir head; later fields are not read. A
                            ' renumbered reservoir ID must be in jctList from the first pass, or
                            ' the lookup throws.
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next

                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then
                                    'this junction needs to be converted to numeric format

                                    m = jctList(lineItems(0))

                                    ' Reservoirs share jctList with junctions, so their renumbered
                                    ' IDs come from the same block of numbers.
                                    EPAInfo.AddReservoir(m, CDbl(lineItems(1)), 0, lineItems(0))

                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then
                                        'this junction needs to be converted to numeric format

                                        m = jctList(lineItems(0))

                                        EPAInfo.AddReservoir(m, CDbl(lineItems(1)), 0, lineItems(0))
                                    Else

                                        ' A small numeric reservoir ID is used directly as its
                                        ' number.
                                        EPAInfo.AddReservoir(CInt(lineItems(0)), CDbl(lineItems(1)), 0, lineItems(0))
                                    End If
                                End If
                            End If
                        Loop

                    Case "[TANKS]"
                        'reads in tanks
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [TANKS]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next
                                ' _comment is cleared for each tank, so a tank without an eighth
                                ' field does not inherit the previous tank's value.
                                _comment = ""
                                ' The eighth field (index 7), when present, is passed through as
                                ' the tank's _comment text. Fields 1 to 6 are all required and
                                ' converted with CDbl, so a tank line with fewer than seven fields
                                ' throws.
                                If lineItems.Length > 7 Then
                                    If lineItems(7) <> "" Then
                                        _comment = lineItems(7)
                                    End If
                                End If


                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then
                                    'this junction needs to be converted to numeric format

                                    m = jctList(lineItems(0))

                                    EPAInfo.AddTank(m, CDbl(lineItems(1)), CDbl(lineItems(2)), CDbl(lineItems(3)), CDbl(lineItems(4)), CDbl(lineItems(5)),
                                                    CDbl(lineItems(6)),
                                                     _comment, lineItems(0))

                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then
                                        'this junction needs to be converted to numeric format

                                        m = jctList(lineItems(0))
                                        EPAInfo.AddTank(m, CDbl(lineItems(1)), CDbl(lineItems(2)), CDbl(lineItems(3)), CDbl(lineItems(4)), CDbl(lineItems(5)),
                                                    CDbl(lineItems(6)),
                                                 _comment, lineItems(0))
                                    Else
                                        EPAInfo.AddTank(CInt(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)), CDbl(lineItems(3)), CDbl(lineItems(4)), CDbl(lineItems(5)),
                                                   CDbl(lineItems(6)),
                                                     _comment, lineItems(0))
                                    End If
                                End If
                            End If
                        Loop

                    Case "[PUMPS]"
                        'reads in pumps
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [PUMPS]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next

                                ' A pump line is ID, start node, end node, then keyword/value
                                ' pairs from field 3 on. Example: "P1 J1 J2 HEAD C1 SPEED 1.2"
                                ' sets _comment to "C1" and speed to 1.2.
                                _comment = ""
                                speed = 1
                                power = -1
                                pattern = -1
                                ' Incrementing i inside the loop skips the value that follows each
                                ' recognised keyword; an unrecognised word is stepped over alone.
                                ' A keyword in the last field has no value after it and throws
                                ' IndexOutOfRangeException.
                                For i = 3 To lineItems.Length - 1
                                    Select Case lineItems(i).ToUpper()
                                        Case "HEAD"
                                            _comment = lineItems(i + 1)
                                            i = i + 1
                                            Continue For
                                        Case "SPEED"
                                            speed = CSingle(lineItems(i + 1))
                                            i = i + 1
                                            Continue For
                                        Case "POWER"
                                            power = CSingle(lineItems(i + 1))
                                            i = i + 1
                                            Continue For
                                        Case "PATTERN"
                                            pattern = lineItems(i + 1)
                                            i = i + 1
                                            Continue For
                                    End Select

                                Next

                                ' Each end node is resolved like a node's own ID. Alphabetic IDs
                                ' and IDs of 100000 or more go through jctList; the rest are used
                                ' as their integer value.
                                Dim pipeNode1 As Integer
                                If HasAlphaCharacters(lineItems(1)) Then
                                    pipeNode1 = jctList(lineItems(1))
                                Else
                                    If CDouble(lineItems(1)) >= 100000 Then
                                        pipeNode1 = jctList(lineItems(1))
                                    Else
                                        pipeNode1 = CInt(lineItems(1))
                                    End If
                                End If

                                Dim pipeNode2 As Integer
                                If HasAlphaCharacters(lineItems(2)) Then
                                    pipeNode2 = jctList(lineItems(2))
                                Else
                                    If CDouble(lineItems(2)) >= 100000 Then
                                        pipeNode2 = jctList(lineItems(2))
                                    Else
                                        pipeNode2 = CInt(lineItems(2))
                                    End If
                                End If

                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then
                                    'this pump needs to be converted to numeric format

                                    EPAInfo.AddPump(n, pipeNode1, pipeNode2,
                                                    _comment,
                                                    lineItems(0), lineItems(1), lineItems(2))
                                    ' The pump itself is stored under the running counter n, not
                                    ' under its jctList number. ContainsKey guards the Add because
                                    ' each pump ID collected in the first pass is already in
                                    ' jctList, and that first-pass number is kept unchanged.
                                    If Not jctList.ContainsKey(lineItems(0)) Then
                                        jctList.Add(lineItems(0), n)
                                    End If
                                    ' n advances once per renumbered pump, so each one gets a
                                    ' distinct number.
                                    n = n + 1
                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then
                                        'this pump needs to be converted to numeric format

                                        EPAInfo.AddPump(n, pipeNode1, pipeNode2,
                                                   _comment,
                                                    lineItems(0), lineItems(1), lineItems(2))

                                        If Not jctList.ContainsKey(lineItems(0)) Then
                                            jctList.Add(lineItems(0), n)
                                        End If
                                        n = n + 1
                                    Else

                                        ' A small numeric pump ID keeps its own value as the pump
                                        ' number.
                                        EPAInfo.AddPump(CDouble(lineItems(0)), pipeNode1, pipeNode2,
                                                      _comment,
                                                      lineItems(0), lineItems(1), lineItems(2))


                                    End If
                                End If

                            End If
                        Loop


                    Case "[PIPES]"

                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [PIPES]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next
                                Dim pipeStatus As EPA_PipeStatus

                                ' Status is the eighth field (index 7). OPEN, CLOSED and CV are
                                ' matched without regard to case, and a missing or unrecognised
                                ' status means OPEN.
                                If lineItems.Length > 7 Then
                                    Dim _open As String = lineItems(7).ToUpper
                                    Select Case _open
                                        Case "OPEN"
                                            pipeStatus = EPA_PipeStatus.OPEN
                                        Case "CLOSED"
                                            pipeStatus = EPA_PipeStatus.CLOSED
                                        Case "CV"
                                            pipeStatus = EPA_PipeStatus.CV
                                        Case Else
                                            pipeStatus = EPA_PipeStatus.OPEN
                                    End Select
                                Else
                                    pipeStatus = EPA_PipeStatus.OPEN
                                End If

                                Dim pipeNode1 As Integer
                                If HasAlphaCharacters(lineItems(1)) Then
                                    pipeNode1 = jctList(lineItems(1))
                                Else
                                    If CDouble(lineItems(1)) >= 100000 Then
                                        pipeNode1 = jctList(lineItems(1))
                                    Else
                                        pipeNode1 = CInt(lineItems(1))
                                    End If
                                End If

                                Dim pipeNode2 As Integer
                                If HasAlphaCharacters(lineItems(2)) Then
                                    pipeNode2 = jctList(lineItems(2))
                                Else
                                    If CDouble(lineItems(2)) >= 100000 Then
                                        pipeNode2 = jctList(lineItems(2))
                                    Else
                                        pipeNode2 = CInt(lineItems(2))
                                    End If
                                End If

                                ' jctname is reused here to hold the pipe's display name, which is
                                ' "Pipe " plus the original ID text.
                                jctname = "Pipe " & lineItems(0)
                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then
                                    'this pipe needs to be converted to numeric format

                                    m = pipeList(lineItems(0))

                                    ' Fields 3 to 6 are converted with CDbl and passed in order.
                                    ' In the EPANET pipe layout these are length, diameter,
                                    ' roughness and minor loss.
                                    EPAInfo.AddPipe(m, pipeNode1, pipeNode2,
                                                    CDbl(lineItems(3)), CDbl(lineItems(4)), CDbl(lineItems(5)), CDbl(lineItems(6)), pipeStatus, False,
                                                    False,
                                                    jctname, lineItems(0), lineItems(1), lineItems(2))
                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then
                                        'this pipe needs to be converted to numeric format

                                        m = pipeList(lineItems(0))
                                        EPAInfo.AddPipe(m, pipeNode1, pipeNode2,
                                                   CDbl(lineItems(3)), CDbl(lineItems(4)), CDbl(lineItems(5)), CDbl(lineItems(6)), pipeStatus, False,
                                                   False,
                                                   jctname, lineItems(0), lineItems(1), lineItems(2))
                                    Else
                                        m = CInt(CDouble(lineItems(0)))
                                        EPAInfo.AddPipe(m, pipeNode1, pipeNode2,
                                                   CDbl(lineItems(3)), CDbl(lineItems(4)), CDbl(lineItems(5)), CDbl(lineItems(6)), pipeStatus, False,
                                                   False,
                                                   jctname, lineItems(0), lineItems(1), lineItems(2))
                                    End If
                                End If

                                ' Each pipe is registered on both end nodes by their original ID
                                ' text, with -1 marking the start node and 1 the end node.
                                EPAInfo.SetPipeOnJct(lineItems(1), lineItems(0), -1)
                                EPAInfo.SetPipeOnJct(lineItems(2), lineItems(0), 1)

                            End If
                        Loop

                    Case "[VALVES]"
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [VALVES]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next

                                ' The valve type is field 4. Fields 3 and 5 are read with Val,
                                ' which gives 0 for text that does not start with a number instead
                                ' of throwing.
                                Dim _type As String = lineItems(4).ToUpper
                                Dim valveType As EPA_ValveTypes
                                ' An unrecognised type leaves valveType unchanged. A VB local
                                ' declared without an initializer inside a loop keeps its value
                                ' between passes, so it holds the enum's zero value for the first
                                ' valve and the previous valve's type after that.
                                Select Case _type
                                    Case "PRV"
                                        valveType = EPA_ValveTypes.PRV
                                    Case "PSV"
                                        valveType = EPA_ValveTypes.PSV
                                    Case "PBV"
                                        valveType = EPA_ValveTypes.PBV
                                    Case "FCV"
                                        valveType = EPA_ValveTypes.FCV
                                    Case "TCV"
                                        valveType = EPA_ValveTypes.TCV
                                    Case "GPV"
                                        valveType = EPA_ValveTypes.GPV
                                End Select

                                Dim pipeNode1 As Integer
                                If HasAlphaCharacters(lineItems(1)) Then
                                    pipeNode1 = jctList(lineItems(1))
                                Else
                                    If CDouble(lineItems(1)) >= 100000 Then
                                        pipeNode1 = jctList(lineItems(1))
                                    Else
                                        pipeNode1 = CInt(lineItems(1))
                                    End If
                                End If

                                Dim pipeNode2 As Integer
                                If HasAlphaCharacters(lineItems(2)) Then
                                    pipeNode2 = jctList(lineItems(2))
                                Else
                                    If CDouble(lineItems(2)) >= 100000 Then
                                        pipeNode2 = jctList(lineItems(2))
                                    Else
                                        pipeNode2 = CInt(lineItems(2))
                                    End If
                                End If

                                'an alpha ID, or a numeric ID of 100000 or more (OrElse keeps CDouble off alpha IDs)
                                If HasAlphaCharacters(lineItems(0)) OrElse CDouble(lineItems(0)) >= 100000 Then
                                    'this valve needs to be converted to numeric format

                                    EPAInfo.AddValve(n, CInt(Val(pipeNode1)), CInt(Val(pipeNode2)), Val(lineItems(3)), Val(lineItems(5)), valveType, lineItems(0),
                                                    lineItems(1), lineItems(2))
                                    ' Renumbered valves, like pumps, take the running counter n.
                                    ' jctList only gains the ID if the first pass did not already
                                    ' add it.
                                    If Not jctList.ContainsKey(lineItems(0)) Then
                                        jctList.Add(lineItems(0), n)
                                    End If
                                    n = n + 1
                                Else
                                    ' A small numeric valve ID is used as its own number, together
                                    ' with the resolved end nodes.
                                    EPAInfo.AddValve(CInt(lineItems(0)), pipeNode1, pipeNode2, Val(lineItems(3)), Val(lineItems(5)), valveType, lineItems(0),
                                               lineItems(1), lineItems(2))
                                End If


                            End If
                        Loop
                    Case "[EMITTERS]"
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [EMITTERS]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next

                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then

                                    ' An emitter line is a node ID followed by a coefficient in
                                    ' field 1. A renumbered ID must exist in jctList or the import
                                    ' aborts.
                                    EPAInfo.AddEmitter(jctList(lineItems(0)), CDbl(lineItems(1)))
                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then
                                        EPAInfo.AddEmitter(jctList(lineItems(0)), CDbl(lineItems(1)))
                                    Else
                                        EPAInfo.AddEmitter(CInt(lineItems(0)), CDbl(lineItems(1)))
                                    End If
                                End If
                            End If
                        Loop
                    Case "[CURVES]"
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [CURVES]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                ' Inside [CURVES], ";" lines are not skipped, because they carry
                                ' the header text that labels the curves that follow.
                                If linStr.Substring(0, 1) = ";" Then

                                    'either new curve type or new curve
                                    linStr = linStr.Remove(0, 1)
                                    Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)

                                    ' A bare ";" leaves no items and is ignored.
                                    If lineItems.Length = 0 Then Continue Do

                                    ' An ";ID" header stores its next two words in _id and _time,
                                    ' so ";ID Flow Head" gives _id "Flow" and _time "Head".
                                    ' Missing words become "".
                                    If lineItems(0).ToUpper = "ID" Then
                                        If lineItems.Length > 1 Then
                                            _id = lineItems(1)
                                            _time = If(lineItems.Length > 2, lineItems(2), "")
                                        Else
                                            _id = ""
                                            _time = ""
                                        End If
                                        _comment = ""
                                    ElseIf lineItems(0).Length >= 4 AndAlso lineItems(0).Substring(0, 4).ToUpper = "PUMP" Then
                                        ' This branch is reached when the first word starts with
                                        ' PUMP in any case, such as "PUMP:" in ";PUMP: Pump Curve
                                        ' for Pump 1". The Length test before each Substring keeps
                                        ' a shorter word from throwing.
                                        curvetype = "PUMP"
                                        _comment = ""

                                    ElseIf lineItems(0).Length >= 6 AndAlso lineItems(0).Substring(0, 6).ToUpper = "VOLUME" Then
                                        curvetype = "VOLUME"
                                        _comment = ""
                                    ElseIf lineItems(0).Length >= 10 AndAlso lineItems(0).Substring(0, 10).ToUpper = "EFFICIENCY" Then
                                        curvetype = "EFFICIENCY"
                                        _comment = ""
                                    End If
                                Else
                                    ' A data line is a curve ID followed by one or two numbers.
                                    ' "C1 1500 250" calls AddCurvePair("C1", curvetype, _id,
                                    ' _time, 1500, 250), while "C1 1500" passes only 1500; a line
                                    ' with a single field throws on lineItems(1).
                                    Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                    _comment = lineItems(0)
                                    If lineItems.Length = 2 Then
                                        EPAInfo.AddCurvePair(_comment, curvetype, _id, _time, CDouble(lineItems(1)))
                                    Else
                                        EPAInfo.AddCurvePair(_comment, curvetype, _id, _time, CDouble(lineItems(1)), CDouble(lineItems(2)))
                                    End If
                                End If
                            End If
                        Loop
                    Case "[COORDINATES]"
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [COORDINATES]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                ' A coordinate line is ID, X, Y. A renumbered ID is added only
                                ' when jctList holds it, so coordinates for unknown alphabetic IDs
                                ' are dropped silently; small numeric IDs are added without any
                                ' check.
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next
                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then

                                    'we need to see if it is already a number
                                    If jctList.ContainsKey(lineItems(0)) Then
                                        EPAInfo.AddCoord(jctList(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)), lineItems(0))
                                    End If
                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then


                                        'we need to see if it is already a number
                                        If jctList.ContainsKey(lineItems(0)) Then
                                            EPAInfo.AddCoord(jctList(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)), lineItems(0))
                                        End If
                                    Else

                                        EPAInfo.AddCoord(CInt(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)), lineItems(0))


                                    End If
                                End If


                            End If
                        Loop

                    Case "[TIMES]"
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [TIMES]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next


                                ' The key is matched without regard to case, and each value is
                                ' kept as its raw text field. Keys not listed are ignored.
                                ' Two-word keys join fields 0 and 1, and their value is field 2.
                                Dim tkey As String = lineItems(0).ToUpper
                                ' Example: "Hydraulic Timestep 1:00" becomes the key "HYDRAULIC
                                ' TIMESTEP" with value "1:00". "Duration 24:00" keeps its
                                ' single-word key and takes field 1.
                                If lineItems.Length > 2 AndAlso (tkey = "HYDRAULIC" OrElse tkey = "QUALITY" OrElse tkey = "PATTERN" OrElse tkey = "REPORT" OrElse tkey = "START") Then tkey &= " " & lineItems(1).ToUpper
                                Select Case tkey
                                    Case "DURATION"
                                        EPAInfo.timeInfo.Duration = lineItems(1)
                                    Case "HYDRAULIC TIMESTEP"
                                        EPAInfo.timeInfo.HydroStep = lineItems(2)
                                    Case "QUALITY TIMESTEP"
                                        EPAInfo.timeInfo.QualStep = lineItems(2)
                                    Case "PATTERN TIMESTEP"
                                        EPAInfo.timeInfo.PattStep = lineItems(2)
                                    Case "PATTERN START"
                                        EPAInfo.timeInfo.PattStart = lineItems(2)
                                    Case "REPORT TIMESTEP"
                                        EPAInfo.timeInfo.ReportStep = lineItems(2)
                                    Case "REPORT START"
                                        EPAInfo.timeInfo.ReportStart = lineItems(2)
                                    Case "START CLOCKTIME"
                                        EPAInfo.timeInfo.ClockStart = lineItems(2)
                                    Case "STATISTIC"
                                        EPAInfo.timeInfo.Statistic = lineItems(1)
                                End Select
                            End If
                        Loop
                    Case "[OPTIONS]"
                        p = 1
                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [OPTIONS]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next

                                Dim okey As String = lineItems(0).ToUpper
                                ' As in [TIMES], lines with three or more fields whose first word
                                ' is SPECIFIC, DEMAND or EMITTER join the first two words. So
                                ' "Specific Gravity 1.0" sets SysSpecGrav from field 2, and
                                ' "Demand Multiplier 1.5" sets DemandMult to 1.5.
                                If lineItems.Length > 2 AndAlso (okey = "SPECIFIC" OrElse okey = "DEMAND" OrElse okey = "EMITTER") Then okey &= " " & lineItems(1).ToUpper
                                ' Numeric options are converted with CInt, CSng or CDbl, so a
                                ' non-numeric value, such as a named pattern ID on the PATTERN
                                ' line, throws and aborts the whole import. Text options are
                                ' stored as written.
                                Select Case okey
                                    Case "UNITS"
                                        EPAInfo.options.Units = lineItems(1)
                                    Case "HEADLOSS"
                                        EPAInfo.options.HeadLossModel = lineItems(1)
                                    Case "SPECIFIC GRAVITY"
                                        EPAInfo.options.SysSpecGrav = CSng(lineItems(2))
                                    Case "VISCOSITY"
                                        EPAInfo.options.SysViscosity = CSng(lineItems(1))
                                    Case "TRIALS"
                                        EPAInfo.options.Trials = CInt(lineItems(1))
                                    Case "ACCURACY"
                                        EPAInfo.options.Accuracy = CDbl(lineItems(1))
                                    Case "CHECKFREQ"
                                        EPAInfo.options.CheckFrequency = CInt(lineItems(1))
                                    Case "MAXCHECK"
                                        EPAInfo.options.MaxCheck = CInt(lineItems(1))
                                    Case "DAMPLIMIT"
                                        EPAInfo.options.DampLimit = CInt(lineItems(1))
                                    Case "UNBALANCED"
                                        EPAInfo.options.ActionIfUnbalanced = lineItems(1)
                                    Case "PATTERN"
                                        EPAInfo.options.Pattern = CInt(lineItems(1))
                                    Case "DEMAND MULTIPLIER"
                                        EPAInfo.options.DemandMult = CSng(lineItems(2))
                                    Case "EMITTER EXPONENT"
                                        EPAInfo.options.EmitterExp = CSng(lineItems(2))
                                    Case "QUALITY"
                                        EPAInfo.options.Quality = lineItems(1)
                                    Case "DIFFUSIVITY"
                                        EPAInfo.options.Diffusivity = CSng(lineItems(1))
                                    Case "TOLERANCE"
                                        EPAInfo.options.Tolerance = CDbl(lineItems(1))
                                End Select


                            End If
                        Loop

                    Case "[VERTICES]"
                        p = 1

                        Do While EOF(file) = False
                            linStr = LineInput(file)
                            linStr = CDecimalRead(linStr)
                            ShowProgress("Reading File [VERTICES]...", p)
                            If linStr.Length > 0 Then
                                If linStr.Substring(0, 1) = "[" Then
                                    Exit Do
                                End If
                                If linStr.Substring(0, 1) = ";" Then
                                    Continue Do
                                End If
                                ' A vertex ID is looked up as a pipe first and only then as a
                                ' node, so a pipe and a node sharing an alphabetic ID resolve to
                                ' the pipe. An ID in neither dictionary throws
                                ' KeyNotFoundException.
                                Dim lineItems() As String = linStr.Split(delimiters, StringSplitOptions.RemoveEmptyEntries)
                                For i = 0 To lineItems.Length - 1
                                    lineItems(i) = lineItems(i).Trim
                                Next
                                'tests for an alpha character in the initial character
                                If HasAlphaCharacters(lineItems(0)) Then

                                    'we need to see if it is already a number
                                    If pipeList.ContainsKey(lineItems(0)) Then 'added for check of index
                                        EPAInfo.AddVertex(pipeList(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)))
                                    Else
                                        EPAInfo.AddVertex(jctList(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)))

                                    End If
                                Else
                                    If CDouble(lineItems(0)) >= 100000 Then

                                        'we need to see if it is already a number
                                        If pipeList.ContainsKey(lineItems(0)) Then
                                            EPAInfo.AddVertex(pipeList(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)))
                                        Else
                                            EPAInfo.AddVertex(jctList(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)))
                                        End If
                                    Else
                                        ' A small numeric ID is stored as given; which pipe it
                                        ' belongs to is settled after the read by
                                        ' FindPipeIndexFromNumber.
                                        EPAInfo.AddVertex(CInt(lineItems(0)), CDbl(lineItems(1)), CDbl(lineItems(2)))
                                    End If
                                End If


                            End If
                        Loop
                    Case Else

                        ' Lines of unhandled sections, and stray lines between sections, are read
                        ' and discarded one by one until the next recognised header reaches the
                        ' Select.
                        linStr = LineInput(file)
                        linStr = CDecimalRead(linStr)
                        ShowProgress("Reading File...", p)
                End Select
            Loop


            ' Post-processing starts only after the file is closed. The steps run in this order,
            ' and jctList is handed on so the later steps can translate original node IDs.
            ShowProgress("", 0)
            FileClose(file)
            'wrap up details of import
            ShowProgress("Adjusting Pumps", 0)
            ' AdjustPumps and AdjustValves run before the special junction numbers are fixed and
            ' the junction list is built.
            EPAInfo.AdjustPumps()
            ShowProgress("Adjusting Valves", 0)
            EPAInfo.AdjustValves()
            ShowProgress("Making All Junction List", 0)

            ' The five node arrays are passed together with the ID map and EPAInfo itself, so this
            ' step sees every node kind at once.
            FixSpecialJunctionNumbers(EPAInfo.GetJcts, EPAInfo.GetResvrs, EPAInfo.GetTanks, EPAInfo.GetValves, EPAInfo.GetPumps, jctList, EPAInfo)
            MakeAllJunctionList(EPAInfo, jctList)

            CorrectNodeSpacing(EPAInfo)
            ShowProgress("Making Vertices", 0)
            'fix any verticies that have been tied to pipe numbers
            'note also tank/juncion/valve/reservoir numbers may not have been converted as conversions take place
            Dim v() As EPA_Vertex = EPAInfo.GetVertices
            Dim ivalue As Integer
            ' The scan starts at index 1, so element 0 of the vertex array is never attached to a
            ' pipe.
            For i = 1 To v.Length - 1
                ' A result of 0 from FindPipeIndexFromNumber is treated as no matching pipe, and
                ' the vertex is skipped. Any other value is the index of the pipe the vertex is
                ' added to.
                ivalue = FindPipeIndexFromNumber(v(i).Number, EPAInfo.GetPipes)
                If ivalue <> 0 Then EPAInfo.AddVertexToPipe(ivalue, v(i))

            Next

            ShowProgress("", 0)
        Catch ex As Exception
            ' The file is closed here too because an exception can occur in either pass while it
            ' is open. EPAInfo keeps whatever was added before the failure.
            FileClose(file)
            ShowMessage(ex, Nothing, "Error occurred while reading .inp file.")
        End Try
    End Sub
End Class
