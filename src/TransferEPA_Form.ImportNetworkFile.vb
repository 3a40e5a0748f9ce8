' Reads an EPANET .inp network file in two passes and passes the resulting model to the workspace
' for placement. The first pass scans the node and pipe sections to find the largest numeric IDs
' and to collect IDs that contain letters, which are then given integer numbers above those
' maxima. The file is reopened, and the second pass parses each supported section into an
' EPANetFile.EPA_Info object, turning IDs into numbers through those two dictionaries. Pumps and
' valves with lettered IDs are numbered during the second pass and added to the junction
' dictionary, so sections read after them can refer to them. The model then goes through pump,
' valve and junction adjustment, node spacing and vertex attachment before
' FORMWorkspace.EPA_PlaceComponents receives it together with both dictionaries.
Partial Friend Class TransferEPA_Form
    Inherits Form

    ''' <summary>
    ''' file must be a file number already open for input on the path in TXT_Path.Text, because the
    ''' second pass closes it and reopens that path under the same number. Each section reader stops
    ''' at the next line starting with "[" and leaves that header in line, so the outer loop tests
    ''' it next without reading again. Blank lines are passed over, and lines starting with ";" are
    ''' ignored everywhere except in [CURVES].
    ''' </summary>
    Private Sub Import(file As Integer)

        ' Collects everything parsed in the second pass and is only handed on after all
        ' post-processing steps.
        Dim epa_file As New EPANetFile.EPA_Info

        ' Hold the largest numeric node ID and pipe ID seen in the first pass. After adding one,
        ' each becomes the next free number for lettered IDs, and maxJID keeps growing in the
        ' second pass as lettered pumps and valves are numbered.
        Dim maxJID As Integer = 0
        Dim maxPID As Integer = 0
        ' State for [CURVES]: cTitle and the two labels carry over from a comment header to every
        ' following data point until another header changes them, and prev holds the curve ID of
        ' the latest point.
        Dim prev As String = ""
        Dim cTitle As String = ""
        Dim JCTextType As String = ""
        Dim JCTextName As String = ""

        ' Map lettered IDs to their assigned numbers. JCTDictionary shares one number space
        ' between junctions, reservoirs, tanks and lettered pumps and valves, while PIPEDictionary
        ' holds only pipes. A lettered ID seen twice makes Dictionary.Add throw, which ends the
        ' import through the Catch.
        Dim JCTDictionary As New Dictionary(Of String, Integer)
        Dim PIPEDictionary As New Dictionary(Of String, Integer)

        ' The lists keep first-seen order, so assigned numbers follow the order of the IDs in the
        ' file.
        Dim JCTList As New List(Of String)
        Dim PIPEList As New List(Of String)

        'Find maximum JCT number and PIPE number for vertex numbering purposes
        'Also create lists of the alpha junction ID's and pipe ID's

        Try
            ' The first line is read before the loop so the loop can test it as a section header.
            Dim line As String = LineInput(file)

            Do Until EOF(file)
                ' Reservoirs and tanks are counted with junctions because links refer to all three
                ' kinds of node by ID. A header with trailing spaces or text matches none of these
                ' tests, so its section is passed over line by line.
                If (line = "[JUNCTIONS]") Or (line = "[RESERVOIRS]") Or (line = "[TANKS]") Then
                    ' Reads rows until the next header. That header stays in line, so if it names
                    ' another tracked section the outer loop handles it without a new read.
                    Do
                        line = LineInput(file)
                        If line.Length > 0 Then
                            If line.Substring(0, 1) = "[" Then Exit Do
                            If line.Substring(0, 1) = ";" Then Continue Do
                            Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                            Dim i As Integer
                            For i = 0 To s.Length - 1
                                s(i) = s(i).Trim
                            Next
                            ' A lettered ID is queued for numbering. A numeric ID only raises the
                            ' maximum, so for IDs "5", "12" and "J1" maxJID ends at 12.
                            If EPANetFile.HasAlphaCharacters(s(0)) Then
                                JCTList.Add(s(0))
                            Else
                                If CDbl(s(0)) > maxJID Then maxJID = CInt(s(0))
                            End If
                        End If
                    Loop
                ElseIf line = "[PIPES]" Then
                    ' Only [PIPES] IDs are counted here. Lettered pumps and valves are not
                    ' counted, and they get junction-space numbers in the second pass.
                    Do
                        line = LineInput(file)
                        If line.Length > 0 Then
                            If line.Substring(0, 1) = "[" Then Exit Do
                            If line.Substring(0, 1) = ";" Then Continue Do
                            Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                            Dim i As Integer
                            For i = 0 To s.Length - 1
                                s(i) = s(i).Trim
                            Next
                            If EPANetFile.HasAlphaCharacters(s(0)) Then
                                PIPEList.Add(s(0))
                            Else
                                If CDbl(s(0)) > maxPID Then maxPID = CInt(s(0))
                            End If
                        End If
                    Loop
                Else
                    ' Any other line, including headers of sections not tracked here, just
                    ' advances the read.
                    line = LineInput(file)
                End If

            Loop

            ' Example: numeric nodes up to 12 plus lettered J1 and J2 give J1 = 13 and J2 = 14,
            ' leaving maxJID at 15 for later use. Pipes follow the same scheme with their own
            ' counter.
            maxJID += 1
            maxPID += 1

            'Create Junction and Pipe Dictionary for alpha numbers

            For Each s As String In JCTList
                JCTDictionary.Add(s, maxJID)
                maxJID += 1
            Next

            For Each s As String In PIPEList
                PIPEDictionary.Add(s, maxPID)
                maxPID += 1
            Next

            ' Closing and reopening the same path under the same number starts the second pass at
            ' the first line again.
            FileClose(file)
            FileOpen(file, TXT_Path.Text, OpenMode.Input)

            'Get to first keyword
            line = LineInput(file)

            Do While Not EOF(file)

                ' Headers must match the Case text exactly. Any line that does not match,
                ' including the rows of unsupported sections, falls to Case Else and is skipped
                ' one line at a time.
                Select Case line

                    Case "[JUNCTIONS]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                Dim jtext As String
                                Dim jbranch As Integer
                                ' A last field that starts with ";" and is longer than two
                                ' characters becomes the junction text without its first
                                ' character. For example, ";Main" gives "Main". Otherwise the
                                ' text is "Branch " plus the ID.
                                If s(s.Length - 1).Length > 2 AndAlso s(s.Length - 1).StartsWith(";") Then
                                    jtext = s(s.Length - 1).Substring(1, s(s.Length - 1).Length - 1)
                                Else
                                    jtext = "Branch " & s(0)
                                End If
                                ' A lettered junction takes its dictionary number, and a numeric
                                ' one uses its own ID. The original ID text goes last so later
                                ' steps can match by name. In the EPANET [JUNCTIONS] layout,
                                ' fields 2 and 3 are elevation and base demand.
                                If EPANetFile.HasAlphaCharacters(s(0)) Then
                                    jbranch = JCTDictionary(s(0))
                                    epa_file.AddJct(CStr(jtext), jbranch, CDbl(s(1)), CDbl(s(2)), 0, s(0))
                                Else
                                    epa_file.AddJct(CStr(jtext), CInt(s(0)), CDbl(s(1)), CDbl(s(2)), 0, s(0))
                                End If
                            End If
                        Loop
                        ' Runs once per [JUNCTIONS] header and moves the counter one past the last
                        ' number in use. Lettered pumps and valves numbered afterwards therefore
                        ' start one higher.
                        maxJID += 1
                    Case "[RESERVOIRS]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                ' Reservoir rows need an ID and a head in field 2. Lettered IDs
                                ' were numbered in the first pass, so the lookup finds them.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddReservoir(CInt(s(0)), CDbl(s(1)), 0)
                                Else
                                    Dim branch As Integer = JCTDictionary(s(0))
                                    epa_file.AddReservoir(branch, CDbl(s(1)), 0)
                                End If
                            End If
                        Loop
                    Case "[TANKS]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                Dim pattern As String = ""
                                ' Rows need at least seven fields, because fields 2 to 7 are
                                ' converted with CDbl. The eighth field, if present, is passed
                                ' through as text in the last argument.
                                If s.Length > 7 Then
                                    If s(7) <> "" Then
                                        pattern = s(7)
                                    End If
                                End If
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddTank(CInt(s(0)), CDbl(s(1)), CDbl(s(2)), CDbl(s(3)), CDbl(s(4)), CDbl(s(5)), CDbl(s(6)), pattern)
                                Else
                                    Dim branch As Integer = JCTDictionary(s(0))
                                    epa_file.AddTank(branch, CDbl(s(1)), CDbl(s(2)), CDbl(s(3)), CDbl(s(4)), CDbl(s(5)), CDbl(s(6)), pattern)
                                End If
                            End If
                        Loop
                    Case "[PUMPS]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                Dim pattern As String = ""
                                Dim speed As Single = 1
                                Dim power As Single = -1
                                Dim curveString As String = -1

                                ' Keyword/value pairs start at the fourth field. The i += 1
                                ' together with Next skips the value. Example: "P1 J1 J2 HEAD C1
                                ' SPEED 1.2" reads HEAD at i = 3, takes C1, moves to SPEED at 5,
                                ' takes 1.2 and ends at 7. Unknown words are passed over one at a
                                ' time.
                                For i = 3 To s.Length - 1
                                    Select Case s(i).ToUpper
                                        Case "HEAD"
                                            pattern = s(i + 1)
                                            i += 1
                                        Case "SPEED"
                                            speed = CommonNumbers.CSingle(s(i + 1), False, False)
                                            i += 1
                                        Case "POWER"
                                            power = CommonNumbers.CSingle(s(i + 1), False, False)
                                            i += 1
                                        Case "PATTERN"
                                            curveString = s(i + 1)
                                            i += 1
                                    End Select
                                Next

                                ' A lettered end node must already be in JCTDictionary. That means
                                ' a junction, reservoir or tank, or a lettered pump or valve read
                                ' earlier in the file; otherwise the lookup throws and the import
                                ' ends in the Catch.
                                Dim fromN As Integer
                                Dim toN As Integer
                                If EPANetFile.HasAlphaCharacters(s(1)) Then
                                    fromN = JCTDictionary(s(1))
                                Else
                                    fromN = CInt(s(1))
                                End If
                                If EPANetFile.HasAlphaCharacters(s(2)) Then
                                    toN = JCTDictionary(s(2))
                                Else
                                    toN = CInt(s(2))
                                End If
                                ' A numeric pump ID is used as its number. A lettered pump takes
                                ' the next maxJID and is registered in JCTDictionary, so
                                ' [COORDINATES] and [VERTICES] can find it by name. The HEAD value
                                ' is the one keyword result passed to AddPump.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddPump(CInt(s(0)), fromN, toN, pattern, s(0), s(1), s(2))
                                Else
                                    epa_file.AddPump(maxJID, fromN, toN, pattern, s(0), s(1), s(2))
                                    JCTDictionary.Add(s(0), maxJID)
                                    maxJID += 1
                                End If
                            End If
                        Loop
                    Case "[PIPES]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                ' The eighth field sets the status for OPEN, CLOSED or CV in any
                                ' case. Any other word leaves status at the enum's default value,
                                ' and a row with no eighth field is OPEN.
                                Dim status As EPA_PipeStatus
                                If s.Length > 7 Then
                                    Select Case s(7).ToUpper
                                        Case "OPEN"
                                            status = EPA_PipeStatus.OPEN
                                        Case "CLOSED"
                                            status = EPA_PipeStatus.CLOSED
                                        Case "CV"
                                            status = EPA_PipeStatus.CV
                                    End Select
                                Else
                                    status = EPA_PipeStatus.OPEN
                                End If
                                Dim fromN As Integer
                                Dim toN As Integer
                                If EPANetFile.HasAlphaCharacters(s(1)) Then
                                    fromN = JCTDictionary(s(1))
                                Else
                                    fromN = CInt(s(1))
                                End If
                                If EPANetFile.HasAlphaCharacters(s(2)) Then
                                    toN = JCTDictionary(s(2))
                                Else
                                    toN = CInt(s(2))
                                End If

                                Dim jtext As String = "Pipe " & s(0)
                                ' Pipe numbers come from the separate pipe space: either the
                                ' numeric ID or the PIPEDictionary entry. In the EPANET [PIPES]
                                ' layout, fields 4 to 7 are length, diameter, roughness and minor
                                ' loss.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    Dim pbranch As Integer = CInt(s(0))
                                    epa_file.AddPipe(pbranch, fromN, toN, CDbl(s(3)), CDbl(s(4)), CDbl(s(5)), CDbl(s(6)), status, False, False, jtext, s(0), s(1), s(2))
                                Else
                                    Dim pbranch As Integer = PIPEDictionary(s(0))
                                    epa_file.AddPipe(pbranch, fromN, toN, CDbl(s(3)), CDbl(s(4)), CDbl(s(5)), CDbl(s(6)), status, False, False, jtext, s(0), s(1), s(2))
                                End If
                                ' Marks the start node with -1 and the end node with 1 for this
                                ' pipe. The calls use the original text IDs, so lettered and
                                ' numeric nodes are handled the same way.
                                epa_file.SetPipeOnJct(s(1), s(0), -1)
                                epa_file.SetPipeOnJct(s(2), s(0), 1)
                            End If
                        Loop
                    Case "[VALVES]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                ' The valve type is the fifth field, in any case. An unlisted type
                                ' leaves vt at the enum's default value.
                                Dim vt As EPA_ValveTypes
                                Select Case s(4).ToUpper
                                    Case "PRV"
                                        vt = EPA_ValveTypes.PRV
                                    Case "PSV"
                                        vt = EPA_ValveTypes.PSV
                                    Case "PBV"
                                        vt = EPA_ValveTypes.PBV
                                    Case "FCV"
                                        vt = EPA_ValveTypes.FCV
                                    Case "TCV"
                                        vt = EPA_ValveTypes.TCV
                                    Case "GPV"
                                        vt = EPA_ValveTypes.GPV
                                End Select

                                Dim fromN As Integer
                                Dim toN As Integer
                                If EPANetFile.HasAlphaCharacters(s(1)) Then
                                    fromN = JCTDictionary(s(1))
                                Else
                                    fromN = CInt(s(1))
                                End If
                                If EPANetFile.HasAlphaCharacters(s(2)) Then
                                    toN = JCTDictionary(s(2))
                                Else
                                    toN = CInt(s(2))
                                End If

                                ' Fields 4 and 6 are passed as the valve's diameter and setting. A
                                ' lettered valve ID is numbered in the junction space and
                                ' registered like a lettered pump.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddValve(CInt(s(0)), fromN, toN, CDbl(s(3)), CDbl(s(5)), vt, s(0), s(1), s(2))
                                Else
                                    epa_file.AddValve(maxJID, fromN, toN, CDbl(s(3)), CDbl(s(5)), vt, s(0), s(1), s(2))
                                    JCTDictionary.Add(s(0), maxJID)
                                    maxJID += 1
                                End If
                            End If
                        Loop
                    Case "[EMITTERS]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                ' Emitter rows give a node ID and a coefficient. A lettered node
                                ' must already be in JCTDictionary.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddEmitter(CInt(s(0)), CDbl(s(1)))
                                Else
                                    epa_file.AddEmitter(JCTDictionary(s(0)), CDbl(s(1)))
                                End If
                            End If
                        Loop
                    Case "[CURVES]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                ' In this section a ";" line is a header rather than a comment.
                                ' The leading ";" is removed before splitting, so ";ID Curve A"
                                ' yields the words ID, Curve and A.
                                If line.Substring(0, 1) = ";" Then
                                    line = line.Remove(0, 1)
                                    Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                    ' An ";ID" comment with only one word after it leaves the
                                    ' name empty. With no words after it, both labels are
                                    ' cleared.
                                    If s(0).ToUpper = "ID" Then
                                        ' Following the example above, JCTextType becomes "Curve"
                                        ' and JCTextName "A". Resetting prev marks the start of a
                                        ' new header block.
                                        If s.Length > 1 Then
                                            JCTextType = s(1)
                                            JCTextName = If(s.Length > 2, s(2), "")
                                        Else
                                            JCTextType = ""
                                            JCTextName = ""
                                        End If

                                        prev = ""
                                    ElseIf (s(0).Length >= 4) AndAlso (s(0).Substring(0, 4).ToUpper = "PUMP") Then
                                        cTitle = "PUMP"
                                        prev = ""
                                    ElseIf (s(0).Length >= 6) AndAlso (s(0).Substring(0, 6).ToUpper = "VOLUME") Then
                                        cTitle = "VOLUME"
                                        prev = ""
                                    ElseIf (s(0).Length >= 10) AndAlso (s(0).Substring(0, 10).ToUpper = "EFFICIENCY") Then
                                        cTitle = "EFFICIENCY"
                                        prev = ""
                                    End If
                                Else
                                    ' A data row is curve ID, x and y. A two-field row is stored
                                    ' with y = 0, and every point is tagged with the current title
                                    ' and labels.
                                    Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                    prev = s(0)
                                    If s.Length = 2 Then
                                        epa_file.AddCurvePair(prev, cTitle, JCTextType, JCTextName, CommonNumbers.CDouble(s(1), False, False), 0)
                                    Else
                                        epa_file.AddCurvePair(prev, cTitle, JCTextType, JCTextName, CommonNumbers.CDouble(s(1), False, False), CommonNumbers.CDouble(s(2), False, False))
                                    End If
                                End If
                            End If
                        Loop
                    Case "[COORDINATES]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                ' Numeric IDs are always added. A lettered ID not found in
                                ' JCTDictionary, such as a name only defined in a later section,
                                ' is dropped without error.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddCoord(CInt(s(0)), CDbl(s(1)), CDbl(s(2)), s(0))
                                Else
                                    If JCTDictionary.ContainsKey(s(0)) Then
                                        epa_file.AddCoord(JCTDictionary(s(0)), CDbl(s(1)), CDbl(s(2)), s(0))
                                    End If
                                End If
                            End If
                        Loop
                    Case "[TIMES]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim

                                Next
                                ' s(0) is a single word because the line is split on spaces
                                ' and tabs. Two-word keywords join fields 0 and 1, and their
                                ' value is kept as the text in field 2, otherwise field 1.
                                Dim tkey As String = s(0).ToUpper
                                If s.Length > 2 AndAlso (tkey = "HYDRAULIC" OrElse tkey = "QUALITY" OrElse tkey = "PATTERN" OrElse tkey = "REPORT" OrElse tkey = "START") Then tkey &= " " & s(1).ToUpper
                                ' Example: "Hydraulic Timestep 1:00" builds the key "HYDRAULIC
                                ' TIMESTEP" and stores "1:00" as text. "Duration 24 HOURS" stores
                                ' only "24", since single-word keys read field 2 alone.
                                Select Case tkey
                                    Case "DURATION"
                                        epa_file.timeInfo.Duration = s(1)
                                    Case "HYDRAULIC TIMESTEP"
                                        epa_file.timeInfo.HydroStep = s(2)
                                    Case "QUALITY TIMESTEP"
                                        epa_file.timeInfo.QualStep = s(2)
                                    Case "PATTERN TIMESTEP"
                                        epa_file.timeInfo.PattStep = s(2)
                                    Case "PATTERN START"
                                        epa_file.timeInfo.PattStart = s(2)
                                    Case "REPORT TIMESTEP"
                                        epa_file.timeInfo.ReportStep = s(2)
                                    Case "REPORT START"
                                        epa_file.timeInfo.ReportStart = s(2)
                                    Case "START CLOCKTIME"
                                        epa_file.timeInfo.ClockStart = s(2)
                                    Case "STATISTIC"
                                        epa_file.timeInfo.Statistic = s(1)
                                End Select
                            End If
                        Loop
                    Case "[OPTIONS]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim

                                Next
                                Dim okey As String = s(0).ToUpper
                                ' Two-word option names are built the same way as in [TIMES].
                                ' CSng, CInt and CDbl parse with the current culture. A multi-word
                                ' value keeps only its first word, so "Unbalanced Continue 10"
                                ' stores "Continue".
                                If s.Length > 2 AndAlso (okey = "SPECIFIC" OrElse okey = "DEMAND" OrElse okey = "EMITTER") Then okey &= " " & s(1).ToUpper
                                Select Case okey
                                    Case "UNITS"
                                        epa_file.options.Units = s(1)
                                    Case "HEADLOSS"
                                        epa_file.options.HeadLossModel = s(1)
                                    Case "SPECIFIC GRAVITY"
                                        epa_file.options.SysSpecGrav = CSng(s(2))
                                    Case "VISCOSITY"
                                        epa_file.options.SysViscosity = CSng(s(1))
                                    Case "TRIALS"
                                        epa_file.options.Trials = CInt(s(1))
                                    Case "ACCURACY"
                                        epa_file.options.Accuracy = CDbl(s(1))
                                    Case "CHECKFREQ"
                                        epa_file.options.CheckFrequency = CInt(s(1))
                                    Case "MAXCHECK"
                                        epa_file.options.MaxCheck = CInt(s(1))
                                    Case "DAMPLIMIT"
                                        epa_file.options.DampLimit = CInt(s(1))
                                    Case "UNBALANCED"
                                        epa_file.options.ActionIfUnbalanced = s(1)
                                    Case "PATTERN"
                                        ' Converted with CInt, so the default pattern must be
                                        ' given as a number here.
                                        epa_file.options.Pattern = CInt(s(1))
                                    Case "DEMAND MULTIPLIER"
                                        epa_file.options.DemandMult = CSng(s(2))
                                    Case "EMITTER EXPONENT"
                                        epa_file.options.EmitterExp = CSng(s(2))
                                    Case "QUALITY"
                                        epa_file.options.Quality = s(1)
                                    Case "DIFFUSIVITY"
                                        epa_file.options.Diffusivity = CSng(s(1))
                                    Case "TOLERANCE"
                                        epa_file.options.Tolerance = CDbl(s(1))
                                End Select
                            End If
                        Loop
                    Case "[VERTICES]"
                        Do
                            line = LineInput(file)
                            If line.Length > 0 Then
                                If line.Substring(0, 1) = "[" Then Exit Do
                                If line.Substring(0, 1) = ";" Then Continue Do
                                Dim s As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                                Dim i As Integer
                                For i = 0 To s.Length - 1
                                    s(i) = s(i).Trim
                                Next
                                ' A numeric ID is taken as the pipe number. A lettered ID is tried
                                ' as a pipe first and then in JCTDictionary, where lettered pumps
                                ' and valves live. A name found in neither throws and ends the
                                ' import.
                                If Not EPANetFile.HasAlphaCharacters(s(0)) Then
                                    epa_file.AddVertex(CInt(s(0)), CDbl(s(1)), CDbl(s(2)))
                                Else
                                    If PIPEDictionary.ContainsKey(s(0)) Then
                                        epa_file.AddVertex(PIPEDictionary(s(0)), CDbl(s(1)), CDbl(s(2)))
                                    Else
                                        epa_file.AddVertex(JCTDictionary(s(0)), CDbl(s(1)), CDbl(s(2)))
                                    End If
                                End If
                            End If
                        Loop
                    ' Reads past lines outside any supported section, including the rows of
                    ' unsupported sections.
                    Case Else
                        line = LineInput(file)
                End Select
            Loop

            ' Parsing is complete. The steps below work only on epa_file and the dictionaries.
            FileClose(file)

            ' These run only once every section has been parsed into epa_file, so links can be
            ' adjusted against the full node set regardless of section order in the file.
            epa_file.AdjustPumps()
            epa_file.AdjustValves()

            ' Receives the parsed arrays together with JCTDictionary, so lettered nodes can still
            ' be related to their assigned numbers.
            Call FixSpecialJunctionNumbers(epa_file.GetJcts, epa_file.GetResvrs, epa_file.GetTanks, epa_file.GetValves, epa_file.GetPumps, JCTDictionary, epa_file)

            'Fix junction list for EPA import

            MakeAllJunctionList(epa_file, JCTDictionary)
            ' Runs after the junction list has been rebuilt by the previous call.
            CorrectNodeSpacing(epa_file)

            'Add vertices to pipes

            Dim thisPipeIndex As Integer
            ' The loop starts at index 1, and a returned index of 0 is treated as no matching
            ' pipe, so that vertex is skipped.
            Dim verts As EPANetFile.EPA_Vertex() = epa_file.GetVertices
            For i As Integer = 1 To verts.Length - 1
                thisPipeIndex = EPANetFile.FindPipeIndexFromNumber(verts(i).Number, epa_file.GetPipes)
                If thisPipeIndex <> 0 Then
                    epa_file.AddVertexToPipe(thisPipeIndex, verts(i))
                End If
            Next

            ' The cancel button is hidden before placement starts, since the file has already been
            ' read in full.
            btn_Cancel.Visible = False

            ' Placement is the last step and gets both dictionaries, so lettered names can be
            ' related to their assigned numbers.
            FORMWorkspace.EPA_PlaceComponents(epa_file, JCTDictionary, PIPEDictionary, Me)

        Catch ex As Exception
            ' Any exception from either pass or the later steps lands here. If it is raised before
            ' EPA_PlaceComponents, nothing reaches the workspace.
            ShowMessage(ex, Me, "An error occurred while reading the .inp file.")
        End Try
    End Sub

End Class
