' Holds the elements of a network (junctions, pipes, pumps, reservoirs, tanks, valves, emitters,
' curves, coordinates, vertices and labels) in arrays, and writes them out as a text input file
' with bracketed sections. Each Add method grows its array by one slot per call. The lookup and
' removal helpers search only from index 1, so slot 0 is never matched. AddCommonJct builds
' allJcts entries that reach into the typed arrays by index, so the typed entry must already exist
' at that index. CombineOverlaidJcts merges nodes that share exact coordinates: it rewires a pipe
' end number, then deletes the duplicate common junction and its coordinate.
Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard

Imports Microsoft.VisualBasic.Information

Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports CodeBase.EPANetFile

Partial Friend Class TransferEPA_Form
    Inherits System.Windows.Forms.Form

    Partial Friend Class EPA_Info

        ''' <summary>
        ''' Every element array grows with ReDim Preserve on its current Length, so it must be
        ''' allocated before its first Add or print, since .Length and For Each fail on Nothing.
        ''' </summary>
        Private jcts() As EPA_Jct 'junctions
        Private pipes() As EPA_Pipe 'pipes
        ''' <summary>
        ''' Read by CombineOverlaidJcts to find overlaid nodes and shrunk by RemoveCoordUsingName;
        ''' what is left is written in [COORDINATES].
        ''' </summary>
        Private coord() As EPA_Coordinate 'junction coordinate (for exported file only)
        Private pumps() As EPA_Pump 'pumps
        Private reservoirs() As EPA_Reservoir 'reservoirs
        Private tanks() As EPA_Tank 'tanks
        Private valves() As EPA_Valve 'valves
        Private emitters() As EPA_Emitter 'emitters
        Private curves() As EPA_Curve 'variable speed pump curves
        Private vertices() As EPA_Vertex 'link vertices
        Private labels() As EPA_Label 'labels
        ''' <summary>
        ''' One entry per node of any kind, each linked by setJct, setPump and the like to the
        ''' matching typed object; RemoveCommonJctUsingName matches these by a Name of "Branch "
        ''' followed by the node name.
        ''' </summary>
        Friend allJcts() As EPA_CommonJct 'all the different jcts

        Friend timeInfo As EPA_TimeInfo
        Friend options As EPA_Options

        ''' <summary>
        ''' file is a number from an open file. timeInfo and options must be set before this
        ''' runs, because their members are read without a check. Numbers are joined with &amp;
        ''' through CDecimalWrite, so they are written with "." as the decimal mark.
        ''' </summary>
        Public Sub PrintExportFile(ByVal file As Integer)
            Dim i As Integer
            'Print title section
            Print(file, "[TITLE]" & vbCrLf)
            Print(file, vbCrLf)
            'Print junction section
            Print(file, "[JUNCTIONS]" & vbCrLf)
            Print(file, ";ID" & vbTab & "Elev" & vbTab & "Demand" & vbTab & "Pattern" & vbCrLf)
            ' Every element loop skips Nothing slots, so an empty slot writes no line. The doubled
            ' tab leaves the Pattern column empty, and ";" plus Name turns the junction name into
            ' a trailing comment.
            For Each jct In jcts
                If Not jct Is Nothing Then
                    Print(file, " " & jct.Number & vbTab & CDecimalWrite(jct.Elevation) & vbTab & CDecimalWrite(jct.BaseDemand) & vbTab & vbTab & ";" & jct.Name & vbCrLf)
                End If
            Next
            Print(file, vbCrLf)
            'Print a comment for reservoirs
            Print(file, "[RESERVOIRS]" & vbCrLf)
            Print(file, ";Needs verification on head property" & vbCrLf)
            Print(file, ";ID" & vbTab & "Head" & vbTab & "Pattern" & vbCrLf)
            For Each reservoir In reservoirs
                If Not reservoir Is Nothing Then
                    ' Only the number and head are written; the pattern column is left out and the
                    ' line ends with an empty ";" comment.
                    Print(file, " " & reservoir.Number & vbTab & CDecimalWrite(reservoir.Head) & vbTab & ";" & vbCrLf)
                End If
            Next
            Print(file, vbCrLf)
            'Print tanks
            Print(file, "[TANKS]" & vbCrLf)
            Print(file, ";ID" & vbTab & "Elev." & vbTab & "InitLvl" & vbTab & "MinLvl" & vbTab & "MaxLvl" & vbTab & "Diam" & vbTab & "MinVol" & vbTab & "VolCurve" & vbTab & vbCrLf)
            For Each t In tanks
                If Not t Is Nothing Then
                    ' MinVol is always written as 0. With no curve ID the VolCurve column stays
                    ' empty, otherwise CurveID fills it. Diameter is rounded to two places first,
                    ' so 12.3456 is written as 12.35.
                    If t.CurveID.Length = 0 Then
                        Print(file, " " & t.Number & vbTab & CDecimalWrite(t.BottomElevation) & vbTab & CDecimalWrite(t.InitWaterLvl) & vbTab & CDecimalWrite(t.MinWaterLvl) & vbTab & CDecimalWrite(t.MaxWaterLvl) & vbTab & CDecimalWrite(Math.Round(t.Diameter, 2)) & vbTab & 0 & vbTab & vbTab & ";" & vbCrLf)
                    Else
                        Print(file, " " & t.Number & vbTab & CDecimalWrite(t.BottomElevation) & vbTab & CDecimalWrite(t.InitWaterLvl) & vbTab & CDecimalWrite(t.MinWaterLvl) & vbTab & CDecimalWrite(t.MaxWaterLvl) & vbTab & CDecimalWrite(Math.Round(t.Diameter, 2)) & vbTab & 0 & vbTab & t.CurveID & vbTab & ";" & vbCrLf)
                    End If
                End If
            Next
            Print(file, vbCrLf)
            'Print pipes
            Print(file, "[PIPES]" & vbCrLf)
            Print(file, ";ID" & vbTab & "Node1" & vbTab & "Node2" & vbTab & "Length" & vbTab & "Diameter" & vbTab & "Roughness" & vbTab & "MinorLoss" & vbTab & "Status" & vbCrLf)
            For Each p In pipes
                If Not p Is Nothing Then
                    ' Diameter and roughness are rounded to five places, so 0.1234567 becomes
                    ' 0.12346. The padding spaces only align the columns, and Status is written as
                    ' its enum member name, for example OPEN.
                    Print(file, " " & p.Number & vbTab & p.UpstreamNumber & vbTab & p.DownstreamNumber & vbTab & CDecimalWrite(p.Length) & vbTab & CDecimalWrite(Math.Round(p.Diameter, 5)) & "        " & vbTab & CDecimalWrite(Math.Round(p.Roughness, 5)) & " " & vbTab & CDecimalWrite(p.MinorLoss) & "       " & vbTab & p.Status.ToString & vbTab & ";" & vbCrLf)
                End If
            Next
            Print(file, vbCrLf)
            'Print pumps
            Print(file, "[PUMPS]" & vbCrLf)
            Print(file, ";ID" & vbTab & "Node1" & vbTab & "Node2" & vbTab & "Pump Curve" & vbCrLf)
            For Each p In pumps
                If Not p Is Nothing Then
                    ' With a curve ID the pump gets the HEAD keyword followed by that ID; without
                    ' one the line carries only the ID and the two nodes.
                    If p.CurveID.Length > 0 Then
                        Print(file, " " & p.Number & vbTab & p.StartNode & vbTab & p.EndNode & vbTab & "HEAD " & p.CurveID & vbTab & ";" & vbCrLf)
                    Else
                        Print(file, " " & p.Number & vbTab & p.StartNode & vbTab & p.EndNode & vbTab & ";" & vbCrLf)
                    End If
                End If
            Next
            Print(file, vbCrLf)
            'Print valves
            Print(file, "[VALVES]" & vbCrLf)
            Print(file, ";ID" & vbTab & "Node1" & vbTab & "Node2" & vbTab & "Diameter" & vbTab & "Valve Type" & vbTab & "Valve Setting" & vbCrLf)
            For Each v In valves
                If Not v Is Nothing Then
                    ' ValveType is written as its enum member name, and the diameter and setting
                    ' go through CDecimalWrite like the other real values.
                    Print(file, " " & v.Number & vbTab & v.StartNode & vbTab & v.EndNode & vbTab & CDecimalWrite(v.Diameter) & vbTab & v.ValveType.ToString & vbTab & CDecimalWrite(v.ValveSetting) & vbTab & ";" & vbCrLf)
                End If
            Next
            Print(file, vbCrLf)
            'Print curves
            Print(file, "[CURVES]" & vbCrLf)
            For Each c In curves
                If Not c Is Nothing Then
                    ' Each curve gets its own comment header with the axis types and, when Type is
                    ' not empty, a ";:Type:" line before its points.
                    Print(file, ";ID " & c.XType & "  " & c.YType & vbCrLf)
                    If c.Type.Length > 0 Then
                        Print(file, ";:" & c.Type & ":" & vbCrLf)
                    End If
                    For i = 0 To c.XValues.Length - 1
                        ' A point is written only when its X is greater than the value from
                        ' GetSpecialOutputFlags(0, True). Its Y is added only when Y is greater
                        ' too, otherwise the line carries X alone. YValues is read with the same
                        ' i, so it must be at least as long as XValues.
                        If c.XValues(i) > GetSpecialOutputFlags(0, True) Then
                            If c.YValues(i) > GetSpecialOutputFlags(0, True) Then
                                Print(file, c.CurveID & vbTab & CDecimalWrite(c.XValues(i)) & vbTab & CDecimalWrite(c.YValues(i)) & vbCrLf)
                            Else
                                Print(file, c.CurveID & vbTab & CDecimalWrite(c.XValues(i)) & vbCrLf)
                            End If
                        End If
                    Next
                End If
            Next
            Print(file, vbCrLf)
            'Print emitters
            Print(file, "[EMITTERS]" & vbCrLf)
            Print(file, ";ID" & vbTab & "Flow Coefficient" & vbCrLf)
            For Each ee In emitters
                If Not ee Is Nothing Then
                    Print(file, " " & ee.Number & vbTab & CDecimalWrite(ee.FlowCoefficient) & vbTab & ";" & vbCrLf)
                End If
            Next
            Print(file, vbCrLf)
            'Print times
            Print(file, "[TIMES]" & vbCrLf)
            ' Unlike most numbers in this method, the time values are joined with & directly
            ' rather than through CDecimalWrite.
            Print(file, "Duration           " & vbTab & timeInfo.Duration & vbCrLf)
            Print(file, "Hydraulic Timestep " & vbTab & timeInfo.HydroStep & vbCrLf)
            Print(file, "Quality Timestep   " & vbTab & timeInfo.QualStep & vbCrLf)
            Print(file, "Pattern Timestep   " & vbTab & timeInfo.PattStep & vbCrLf)
            Print(file, "Report Timestep    " & vbTab & timeInfo.ReportStep & vbCrLf)
            Print(file, "Report Start       " & vbTab & timeInfo.ReportStart & vbCrLf)
            Print(file, "Start ClockTime    " & vbTab & timeInfo.ClockStart & vbCrLf)
            Print(file, "Statistic          " & vbTab & timeInfo.Statistic & vbCrLf)
            Print(file, vbCrLf)
            Print(file, vbCrLf)
            'Print options
            Print(file, "[OPTIONS]" & vbCrLf)
            ' The settings not passed through CDecimalWrite are joined with & as they are, so
            ' their text is whatever the member converts to.
            Print(file, "Units            " & vbTab & options.Units & vbCrLf)
            Print(file, "Headloss         " & vbTab & options.HeadLossModel & vbCrLf)
            Print(file, "Specific Gravity " & vbTab & CDecimalWrite(options.SysSpecGrav) & vbCrLf)
            Print(file, "Viscosity        " & vbTab & CDecimalWrite(options.SysViscosity) & vbCrLf)
            Print(file, "Trials           " & vbTab & options.Trials & vbCrLf)
            Print(file, "Accuracy         " & vbTab & CDecimalWrite(options.Accuracy) & vbCrLf)
            Print(file, "CHECKFREQ        " & vbTab & options.CheckFrequency & vbCrLf)
            Print(file, "MAXCHECK         " & vbTab & options.MaxCheck & vbCrLf)
            Print(file, "DAMPLIMIT        " & vbTab & options.DampLimit & vbCrLf)
            Print(file, "Unbalanced       " & vbTab & options.ActionIfUnbalanced & vbCrLf)
            Print(file, "Pattern          " & vbTab & options.Pattern & vbCrLf)
            Print(file, "Demand Multiplier" & vbTab & CDecimalWrite(options.DemandMult) & vbCrLf)
            Print(file, "Emitter Exponent " & vbTab & CDecimalWrite(options.EmitterExp) & vbCrLf)
            Print(file, "Quality          " & vbTab & options.Quality & vbCrLf)
            Print(file, "Diffusivity      " & vbTab & CDecimalWrite(options.Diffusivity) & vbCrLf)
            Print(file, "Tolerance        " & vbTab & CDecimalWrite(options.Tolerance) & vbCrLf)
            Print(file, vbCrLf)
            'Print Coordinates
            Print(file, "[COORDINATES]" & vbCrLf)
            Print(file, ";Node" & vbTab & "X-Coord" & vbTab & "Y-Coord" & vbCrLf)
            ' Coordinates come from coord, so nodes removed by CombineOverlaidJcts no longer
            ' appear in this section.
            For Each c In coord
                If Not c Is Nothing Then
                    Print(file, " " & c.Number & vbTab & CDecimalWrite(c.X) & vbTab & CDecimalWrite(c.Y) & vbCrLf)
                End If
            Next
            'Print Vertices
            Print(file, vbCrLf)
            Print(file, "[VERTICES]" & vbCrLf)
            Print(file, ";Link ID" & vbTab & "X-Coord" & vbTab & "Y-Coord" & vbCrLf)
            For Each v In vertices
                If Not v Is Nothing Then
                    ' Each vertex line carries its Number as the link ID, followed by one point; a
                    ' link with several points has several lines.
                    Print(file, " " & v.Number & vbTab & CDecimalWrite(v.X) & vbTab & CDecimalWrite(v.Y) & vbCrLf)
                End If
            Next
            'Print Labels
            Print(file, vbCrLf)
            Print(file, "[LABELS]" & vbCrLf)
            Print(file, ";X" & vbTab & "Y" & vbTab & "Label" & vbCrLf)
            For Each v In labels
                If Not v Is Nothing Then
                    ' Label text is wrapped in double quotes (character 34) so that text with
                    ' spaces stays one field. Only X, Y and the text are written.
                    Print(file, CDecimalWrite(v.X) & vbTab & CDecimalWrite(v.Y) & vbTab & Convert.ToChar(34) & v.Text & Convert.ToChar(34) & vbCrLf)
                End If
            Next
            Print(file, vbCrLf)
            Print(file, "[END]" & vbCrLf)
        End Sub

        Public Sub AddCommonJct(ByVal NameIn As String, ByVal NumberIn As Integer, ByVal XIn As Double, ByVal YIn As Double, ByVal TypeIn As EPA_JunctionTypes, ByVal index As Integer, Optional ByVal emitterIndex As Integer = 0, Optional ByVal isCheckValve As Boolean = False)
            ' ReDim to the old Length raises the upper bound by one: a length-3 array (indices 0
            ' to 2) becomes length 4, and the new entry lands at index 3.
            ReDim Preserve allJcts(allJcts.Length) 'assign new array sizes
            allJcts(allJcts.Length - 1) = New EPA_CommonJct
            allJcts(allJcts.Length - 1).setCommonJ(NameIn, NumberIn, XIn, YIn, TypeIn)
            ' The index picks the linked object from the array that matches TypeIn, except in two
            ' cases: check valves index pipes, and emitters index jcts while emitterIndex picks
            ' the emitter. Any other TypeIn value gets only the common data.
            Select Case TypeIn
                Case EPA_JunctionTypes.Jct
                    allJcts(allJcts.Length - 1).setJct(jcts(index))
                Case EPA_JunctionTypes.Pump
                    allJcts(allJcts.Length - 1).setPump(pumps(index))
                Case EPA_JunctionTypes.Reservoir
                    allJcts(allJcts.Length - 1).setReservoir(reservoirs(index))
                Case EPA_JunctionTypes.Tank
                    allJcts(allJcts.Length - 1).setTank(tanks(index))
                Case EPA_JunctionTypes.Valve
                    ' A check valve is not taken from valves. A new EPA_Valve is built from the
                    ' pipe at index, copying its number, end numbers and diameter with setting 0
                    ' and type CV, and only this allJcts entry refers to it.
                    If isCheckValve = True Then
                        Dim myCVValve As New EPA_Valve
                        myCVValve.setValve(pipes(index).Number, pipes(index).UpstreamNumber, pipes(index).DownstreamNumber, pipes(index).Diameter, 0, EPA_ValveTypes.CV, "", "", "")

                        allJcts(allJcts.Length - 1).setValve(myCVValve)
                    Else
                        allJcts(allJcts.Length - 1).setValve(valves(index))
                    End If
                ' An emitter node links both the junction at index and the emitter at
                ' emitterIndex; emitterIndex defaults to 0 and is read only in this case.
                Case EPA_JunctionTypes.Emitter
                    allJcts(allJcts.Length - 1).setJct(jcts(index))
                    allJcts(allJcts.Length - 1).setEmitter(emitters(emitterIndex))
            End Select
        End Sub

        ''' <summary>
        ''' index is a position in allJcts, such as the slot AddCommonJct just filled; it must be in
        ''' range, since there is no check.
        ''' </summary>
        Public Sub SetCommonCoords(ByVal index As Integer, ByVal XIn As Double, ByVal YIn As Double)
            allJcts(index).setCoord(XIn, YIn)
        End Sub

        Public Sub AddJct(ByVal Name As String, ByVal Number As Integer, ByVal Elevation As Double, ByVal BaseDemand As Double, _
                          Optional ByVal DemandPattern As Integer = 0, Optional ByVal NameInFileIn As String = "")
            ' Same one-slot growth as AddCommonJct, so the new junction's index in jcts equals the
            ' array's old Length.
            ReDim Preserve jcts(jcts.Length) 'assign new array sizes
            jcts(jcts.Length - 1) = New EPA_Jct
            jcts(jcts.Length - 1).setJunction(Name, Number, Elevation, _
                                              BaseDemand, DemandPattern, NameInFileIn)
        End Sub

        Friend Sub SetPipeOnJct(ByVal JctName As String, ByVal PipeName As String, ByVal PipeDir As Integer)
            Dim tempJct As EPA_Jct
            ' An unknown junction name returns silently, so no pipe is registered and no error is
            ' raised.
            tempJct = FindJctFromNameInFile(JctName)
            If tempJct Is Nothing Then Exit Sub
            tempJct.AddPipeToJct(PipeName, PipeDir)
        End Sub

        ''' <summary>
        ''' Linear search from index 1 that returns the first junction whose NameInFile is equal
        ''' under the default binary string comparison, or Nothing. Every slot from 1 up must hold
        ''' an object, since the property is read without a Nothing check.
        ''' </summary>
        Friend Function FindJctFromNameInFile(ByVal JctName As String) As EPA_Jct
            Dim i As Integer
            For i = 1 To jcts.Length - 1
                If jcts(i).NameInFile = JctName Then Return jcts(i)
            Next i
            Return Nothing
        End Function
        ''' <summary>
        ''' Same search over pipes, returning the first pipe whose NameInFile matches, or Nothing.
        ''' </summary>
        Friend Function FindPipeFromNameInFile(ByVal PipeName As String) As EPA_Pipe
            Dim i As Integer
            For i = 1 To pipes.Length - 1
                If pipes(i).NameInFile = PipeName Then Return pipes(i)
            Next i
            Return Nothing
        End Function
        ''' <summary>
        ''' Same search over coord by Name; once CombineOverlaidJcts has removed a node, its name no
        ''' longer matches.
        ''' </summary>
        Friend Function FindCoordFromJctName(ByVal Name As String) As EPA_Coordinate
            Dim i As Integer
            For i = 1 To coord.Length - 1
                If coord(i).Name = Name Then Return coord(i)
            Next i
            Return Nothing
        End Function
        ''' <summary>
        ''' Returns the index of the first pipe whose UpstreamName matches, or -1.
        ''' CombineOverlaidJcts uses that index to rewrite the pipe's end number in place.
        ''' </summary>
        Friend Function FindPipeFromUpstreamName(ByVal Name As String) As Integer
            Dim i As Integer
            For i = 1 To pipes.Length - 1
                If pipes(i).UpstreamName = Name Then Return i
            Next i
            Return -1
        End Function
        ''' <summary>
        ''' Mirror of the upstream search, matching on DownstreamName; it returns -1 when no pipe
        ''' ends at the name.
        ''' </summary>
        Friend Function FindPipeFromDownstreamName(ByVal Name As String) As Integer
            Dim i As Integer
            For i = 1 To pipes.Length - 1
                If pipes(i).DownstreamName = Name Then Return i
            Next i
            Return -1
        End Function

        'This should only be called when importing from Excel.
        Friend Sub CombineOverlaidJcts()
            'NOTE: It is possible for a node to be overlaid on more than one
            'link, so we will need to make a Queue of all the overlaid nodes.
            Dim myOverlaidNodeIdx As New Queue
            Dim myOverlaidNode As EPA_Coordinate
            ' Runs in step with the node queue: its nth entry is the name of the earlier
            ' coordinate that the nth overlaid node sits on.
            Dim myLinkIDs As New Queue
            Dim up_down As String

            Dim i, j As Integer
            For i = 1 To coord.Length - 1 'to be consistent with EPA, arrays start at 1.
                For j = i + 1 To coord.Length - 1
                    ' Coordinates must match exactly in both X and Y. A coordinate already queued
                    ' is skipped, so each overlaid node is queued once, paired with the first
                    ' earlier coordinate at its spot. For three coordinates at (5, 5) with indices
                    ' 1, 2 and 3, nodes 2 and 3 are both queued against the name of 1, and the
                    ' pair (2, 3) is skipped.
                    If coord(j).X = coord(i).X And coord(j).Y = coord(i).Y And j <> i And Not myOverlaidNodeIdx.Contains(coord(j)) Then
                        myOverlaidNodeIdx.Enqueue(coord(j))
                        myLinkIDs.Enqueue(coord(i).Name)
                    End If
                Next j
            Next i

            'Check for links from upstream and downstream. Set the correct number
            For Each myOverlaidNode In myOverlaidNodeIdx
                Dim pipeIDX As Integer = -1
                ' Dequeue runs before any Continue For, which keeps the link names in step with
                ' the nodes even when a node is skipped. The earlier coordinate's name is looked
                ' up as a junction NameInFile.
                Dim linkJct As EPA_Jct = FindJctFromNameInFile(myLinkIDs.Dequeue)
                ' Only one pipe end is rewired: the first pipe starting at the node, or failing
                ' that, the first pipe ending there. Other pipes at the node keep their old
                ' numbers.
                pipeIDX = FindPipeFromUpstreamName(myOverlaidNode.Name)
                If pipeIDX <> -1 Then
                    up_down = "up"
                Else
                    pipeIDX = FindPipeFromDownstreamName(myOverlaidNode.Name)
                    up_down = "down"
                End If
                ' When no pipe or no junction is found, the overlaid node and its coordinate are
                ' both kept.
                If pipeIDX = -1 OrElse linkJct Is Nothing Then Continue For
                If up_down = "up" Then
                    pipes(pipeIDX).UpstreamNumber = linkJct.Number
                Else
                    pipes(pipeIDX).DownstreamNumber = linkJct.Number
                End If
                ' The common junction is removed under "Branch " plus the node name, and the
                ' coordinate under the plain name.
                RemoveCommonJctUsingName(myOverlaidNode.Name)
                RemoveCoordUsingName(myOverlaidNode.Name)
            Next
        End Sub

        ''' <summary>
        ''' Each entry after the match shifts down one slot, then the last slot is dropped. With
        ''' length 5 and a match at 2, entries 3 and 4 move to 2 and 3 and the array shrinks to
        ''' length 4. With no match nothing changes, and slot 0 is never compared.
        ''' </summary>
        Private Sub RemoveCommonJctUsingName(ByVal JctName As String)
            Dim foundIDX As Integer = -1
            Dim i As Integer

            'search the all junctions
            For i = 1 To allJcts.Length - 1
                ' The stored Name carries the "Branch " prefix, so the caller passes the bare node
                ' name.
                If allJcts(i).Name = "Branch " & JctName Then
                    foundIDX = i
                ElseIf foundIDX >= 0 Then
                    allJcts(i - 1) = allJcts(i)
                End If
            Next i

            If foundIDX >= 0 Then
                ' An upper bound of Length - 2 leaves one slot fewer, dropping the last slot,
                ' whose entry was already copied down.
                ReDim Preserve allJcts(allJcts.Length - 2)
            End If
        End Sub
        ''' <summary>
        ''' Same shift-and-shrink removal as RemoveCommonJctUsingName, over jcts and matching on
        ''' NameInFile.
        ''' </summary>
        Private Sub RemoveJctUsingName(ByVal JctName As String)
            Dim foundIDX As Integer = -1
            Dim i As Integer

            'search the jcts
            For i = 1 To jcts.Length - 1
                If jcts(i).NameInFile = JctName Then
                    foundIDX = i
                ElseIf foundIDX >= 0 Then
                    jcts(i - 1) = jcts(i)
                End If
            Next i

            If foundIDX >= 0 Then
                ReDim Preserve jcts(jcts.Length - 2)
            End If
        End Sub
        ''' <summary>
        ''' Same shift-and-shrink removal over coord, matching on Name.
        ''' </summary>
        Private Sub RemoveCoordUsingName(ByVal Name As String)
            Dim foundIDX As Integer = -1
            Dim i As Integer

            'search the coordinates
            For i = 1 To coord.Length - 1
                If coord(i).Name = Name Then
                    foundIDX = i
                ElseIf foundIDX >= 0 Then
                    coord(i - 1) = coord(i)
                End If
            Next i

            'Remove the last coordinate node
            If foundIDX >= 0 Then
                ReDim Preserve coord(coord.Length - 2)
            End If

        End Sub

        Public Sub AddPipe(ByVal NumberIn As Integer, ByVal upIn As Integer, ByVal downIn As Integer, ByVal LengthIn As Double, _
                           ByVal DiamIn As Double, ByVal RoughnessIn As Double, ByVal LossIn As Double, _
                           Optional ByVal StatusIn As EPA_PipeStatus = EPA_PipeStatus.OPEN, _
                           Optional ByVal isUpFormerLink As Boolean = False, Optional ByVal isDownFormerLink As Boolean = False, _
                           Optional ByVal NameIn As String = "", Optional ByVal NameInFileIn As String = "", Optional ByVal upJctNameIn As String = "", Optional ByVal downJctNameIn As String = "")
            ' Grows pipes by one slot like the other Add methods. The status defaults to OPEN and
            ' the name arguments default to empty; CombineOverlaidJcts later matches pipes on
            ' UpstreamName and DownstreamName.
            ReDim Preserve pipes(pipes.Length) 'assign new array sizes
            pipes(pipes.Length - 1) = New EPA_Pipe
            pipes(pipes.Length - 1).setPipe(NumberIn, upIn, downIn, LengthIn, DiamIn, RoughnessIn, LossIn, StatusIn, isUpFormerLink, isDownFormerLink, NameIn, NameInFileIn, upJctNameIn, downJctNameIn)
        End Sub


    End Class

End Class
