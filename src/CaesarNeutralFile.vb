' Reads a text file of sections, each opened by a header line such as "#$ ELEMENTS", into counts,
' typed record lists, unit data and a sorted coordinate table. The constructor scans lines and
' passes the reader to one loader per known header. Each loader pulls its section's lines with
' ReadSection, turns them into tokens with a ParseLines overload, and fills storage objects from
' fixed token positions. Counts from the CONTROL section are shared state: most loaders exit at
' once on a zero count and divide their lines evenly by it, so CONTROL must come before the
' sections it counts.
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Holds one parsed file. All lists are created with the instance and only filled by the
''' constructor's loaders. Each loader clears its own list before refilling it, so if a section
''' header appears twice only the records of the last occurrence remain.
''' </summary>
Friend Class CaesarNeutralFile

    ''' <summary>
    ''' Each count is read from the CONTROL section by LoadControl and left at 0 if that section is
    ''' absent or fails. The matching loader exits without reading anything when its count is 0, and
    ''' otherwise uses the count both as the number of records to build and as the divisor that
    ''' splits the section's lines into records.
    ''' </summary>
    Friend Property NumElements As Integer
    Friend Property NumNozzles As Integer
    Friend Property NumHangers As Integer
    Friend Property NumNodeNames As Integer
    Friend Property NumReducers As Integer
    Friend Property NumFlanges As Integer
    Friend Property NumBends As Integer
    Friend Property NumRigids As Integer
    Friend Property NumExpansionJoints As Integer
    Friend Property NumRestraints As Integer
    Friend Property NumDisplacements As Integer
    Friend Property NumForceMoments As Integer
    Friend Property NumUniformLoads As Integer
    Friend Property NumWindLoads As Integer
    Friend Property NumElementOffsets As Integer
    Friend Property NumAllowableStresses As Integer
    Friend Property NumIntersections As Integer
    ''' <summary>
    ''' Read from token 17 of the CONTROL section. Within this class it is only stored and shown by
    ''' ToString; no loader uses it.
    ''' </summary>
    Friend Property IZUP As Integer
    Friend Property NumEquipmentLimits As Integer

    ''' <summary>
    ''' Filled in record order, so position i in each list is the i-th record of that section in the
    ''' file.
    ''' </summary>
    Friend Property Elements As New List(Of CNFElement)
    Friend Property NodeNames As New List(Of CNFNodeName)
    Friend Property Bends As New List(Of CNFBend)
    Friend Property Rigids As New List(Of CNFRigid)
    Friend Property ExpansionJoints As New List(Of CNFExpansionJoint)
    Friend Property Restraints As New List(Of CNFRestraint)
    Friend Property Displacements As New List(Of CNFDisplacement)
    Friend Property ForceMoments As New List(Of CNFForceMoment)
    Friend Property UniformLoads As New List(Of CNFUniformLoad)
    Friend Property WindLoads As New List(Of CNFWindLoad)
    Friend Property ElementOffsets As New List(Of CNFElementOffset)
    Friend Property AllowableStresses As New List(Of CNFAllowableStress)
    Friend Property Intersections As New List(Of CNFIntersection)
    Friend Property Reducers As New List(Of CNFReducer)
    Friend Property Flanges As New List(Of CNFFlange)
    Friend Property EquipmentLimits As New List(Of CNFEquipmentLimit)
    ''' <summary>
    ''' Stays Nothing until LoadUnits runs. LoadUnits assigns a new object before parsing any value,
    ''' so a failure partway through leaves an object whose leading conversions are set and the rest
    ''' at their defaults.
    ''' </summary>
    Friend Property UnitData As CNFUnitData
    ''' <summary>
    ''' Keyed by the node number rounded to an Integer, so entries come out in ascending node order
    ''' no matter the order in the file. SortedList.Add throws on a duplicate key, which ends
    ''' LoadCoordinates at that line.
    ''' </summary>
    Friend Property Coords As New SortedList(Of Integer, Coord)

    'the Culture Info of EN-US makes sure the decimal is a period when you parse instead of a comma if your regional settings are different
    Private CultureInfoObj As New System.Globalization.CultureInfo("en-US", False)

    ''' <summary>
    ''' The StreamReader is opened outside every Try block, so a missing or unreadable file raises
    ''' out of the constructor. Once open, each loader is wrapped separately, so one bad section is
    ''' logged and the others still load.
    ''' </summary>
    Friend Sub New(filePath As String)

        Using CNFfile As New IO.StreamReader(filePath)

            'loop file until at end
            While CNFfile.EndOfStream = False
                ' Trimming lets a header with leading or trailing whitespace still match a Case.
                ' Note that ReadSection only stops at a "#" in the very first column, so such an
                ' indented header is not seen as the end of the previous section.
                Dim line As String = CNFfile.ReadLine.Trim
                ' Lines matching no Case are read and dropped one at a time. This is how unhandled
                ' sections, and sections whose loader returned without reading, are skipped until
                ' the next known header.
                Select Case line

                    ' Must appear before any section whose loader checks a count; otherwise that
                    ' count is still 0 and the loader returns without reading, leaving its lines
                    ' to be skipped.
                    Case "#$ CONTROL"
                        ' When a loader throws, the reader stays wherever the loader left it.
                        ' Loaders that call ReadSection before parsing have already consumed their
                        ' whole section, so the loop resumes at the next header.
                        Try
                            LoadControl(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ CONTROL")
                        End Try
                    ' LoadElements uses On Error Resume Next internally, so its parsing errors do
                    ' not reach this Catch.
                    Case "#$ ELEMENTS"
                        Try
                            LoadElements(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ ELEMENTS")
                        End Try
                    Case "#$ NODENAME"
                        Try
                            LoadNodeNames(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ NODENAME")
                        End Try
                    Case "#$ BEND"
                        Try
                            LoadBends(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ BEND")
                        End Try
                    Case "#$ RIGID"
                        Try
                            LoadRigids(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ RIGID")
                        End Try
                    Case "#$ EXPJT"
                        Try
                            LoadExpansionJoints(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ EXPJT")
                        End Try
                    Case "#$ RESTRANT"
                        Try
                            LoadRestraints(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ RESTRANT")
                        End Try
                    Case "#$ DISPLMNT"
                        Try
                            LoadDisplacements(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ DISPLMNT")
                        End Try
                    Case "#$ FORCMNT"
                        Try
                            LoadForceMoments(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ FORCMNT")
                        End Try
                    Case "#$ UNIFORM"
                        Try
                            LoadUniformLoads(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ UNIFORM")
                        End Try
                    Case "#$ WIND"
                        Try
                            LoadWindLoads(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ WIND")
                        End Try
                    Case "#$ OFFSETS"
                        Try
                            LoadElementOffsets(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ OFFSETS")
                        End Try
                    Case "#$ ALLOWBLS"
                        Try
                            LoadAllowableStresses(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ ALLOWBLS")
                        End Try
                    Case "#$ SIF&TEES"
                        Try
                            LoadIntersections(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ SIF&TEES")
                        End Try
                    Case "#$ REDUCERS"
                        Try
                            LoadReducers(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ REDUCERS")
                        End Try
                    Case "#$ FLANGES"
                        Try
                            LoadFlanges(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ FLANGES")
                        End Try
                    Case "#$ EQUIPMNT"
                        Try
                            LoadEquipmentLimits(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ EQUIPMNT")
                        End Try
                    ' LoadMiscellanous reads no lines, so this section's content falls through to
                    ' the loop and is discarded line by line.
                    Case "#$ MISCEL_1"
                        Try
                            LoadMiscellanous(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ MISCEL_1")
                        End Try
                    ' LoadUnits runs regardless of any count, unlike the record loaders.
                    Case "#$ UNITS"
                        Try
                            LoadUnits(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ UNITS")
                        End Try
                    ' LoadCoordinates reads one coordinate per line and does not depend on any
                    ' CONTROL count.
                    Case "#$ COORDS"
                        Try
                            LoadCoordinates(CNFfile)
                        Catch
                            TransferDebug.DebugWriteline("Error Reading #$ COORDS")
                        End Try
                End Select
            End While

        End Using

        ' These checks only log; nothing is thrown and the lists are kept as loaded. A section
        ' skipped because its count was 0 leaves an empty list, which matches. UNITS and COORDS
        ' have no count and are not checked.
        If Elements.Count <> NumElements Then TransferDebug.DebugWriteline("Count Mismatch ELEMENT")
        If NodeNames.Count <> NumNodeNames Then TransferDebug.DebugWriteline("Count Mismatch NODENAME")
        If Bends.Count <> NumBends Then TransferDebug.DebugWriteline("Count Mismatch BEND")
        If Rigids.Count <> NumRigids Then TransferDebug.DebugWriteline("Count Mismatch RIGID")
        If ExpansionJoints.Count <> NumExpansionJoints Then TransferDebug.DebugWriteline("Count Mismatch EXPJT")
        If Restraints.Count <> NumRestraints Then TransferDebug.DebugWriteline("Count Mismatch RESTRANT")
        If Displacements.Count <> NumDisplacements Then TransferDebug.DebugWriteline("Count Mismatch DISPLMNT")
        If ForceMoments.Count <> NumForceMoments Then TransferDebug.DebugWriteline("Count Mismatch FORCMNT")
        If UniformLoads.Count <> NumUniformLoads Then TransferDebug.DebugWriteline("Count Mismatch UNIFORM")
        If WindLoads.Count <> NumWindLoads Then TransferDebug.DebugWriteline("Count Mismatch WIND")
        If ElementOffsets.Count <> NumElementOffsets Then TransferDebug.DebugWriteline("Count Mismatch OFFSETS")
        If AllowableStresses.Count <> NumAllowableStresses Then TransferDebug.DebugWriteline("Count Mismatch ALLOWBLS")
        If Intersections.Count <> NumIntersections Then TransferDebug.DebugWriteline("Count Mismatch SIF&TEES")
        If Reducers.Count <> NumReducers Then TransferDebug.DebugWriteline("Count Mismatch REDUCERS")
        If Flanges.Count <> NumFlanges Then TransferDebug.DebugWriteline("Count Mismatch FLANGES")
        If EquipmentLimits.Count <> NumEquipmentLimits Then TransferDebug.DebugWriteline("Count Mismatch EQUIPMNT")


    End Sub

    ''' <summary>
    ''' Reports the counts declared in the CONTROL section, not the sizes of the loaded lists; after
    ''' a count mismatch the two can differ.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder

        sb.AppendLine(NumElements & " Elements")
        sb.AppendLine(NumNozzles & " Nozzles")
        sb.AppendLine(NumHangers & " Spring Hangers")
        sb.AppendLine(NumNodeNames & " Node Names")
        sb.AppendLine(NumReducers & " Reducers")
        sb.AppendLine(NumFlanges & " Flanges")
        sb.AppendLine()
        sb.AppendLine(NumBends & " Bends")
        sb.AppendLine(NumRigids & " Rigids")
        sb.AppendLine(NumExpansionJoints & " Expansion Joints")
        sb.AppendLine(NumRestraints & " Restraints")
        sb.AppendLine(NumDisplacements & " Displacements")
        sb.AppendLine(NumForceMoments & " Force-Moments")
        sb.AppendLine(NumUniformLoads & " Uniform Loads")
        sb.AppendLine(NumWindLoads & " Wind Loads")
        sb.AppendLine(NumElementOffsets & " Element Offsets")
        sb.AppendLine(NumAllowableStresses & " Allowable Stresses")
        sb.AppendLine(NumIntersections & " Intersections")
        sb.AppendLine(NumEquipmentLimits & " Equipment Limits")

        sb.AppendLine()
        sb.AppendLine("IZUP = " & IZUP)
        Return sb.ToString
    End Function

#Region " Stepper Sub.  "

    ''' <summary>
    ''' Returns the raw lines of the current section, starting at the reader's position and ending
    ''' before the next line whose first character is "#". Peek does not consume that character, so
    ''' the header stays in the stream for the constructor's loop to match. An immediately following
    ''' header or end of file gives an empty list.
    ''' </summary>
    Friend Function ReadSection(ByVal file As System.IO.StreamReader) As List(Of String)

        Dim ListOfLines As New List(Of String)

        ' Loop until EOF or the next section header has been hit
        While file.EndOfStream = False AndAlso Convert.ToChar(file.Peek) <> "#"c

            ' ReadLine consumes the whole line including its line break; the line is kept
            ' untrimmed, so callers receive any leading spaces used for column layout.
            ListOfLines.Add(file.ReadLine)

        End While

        Return ListOfLines

    End Function

    ''' <summary>
    ''' Joins every line of a section and splits it on whitespace. Lines are joined with no
    ''' separator, so a token that ends one line merges with a token that starts the next unless
    ''' whitespace divides them. An empty list yields a one-element array holding an empty string,
    ''' which makes the caller's first Parse throw.
    ''' </summary>
    Friend Function ParseLines(ByVal lines As List(Of String)) As String()

        Dim SB As New StringBuilder

        For Each line In lines
            SB.Append(line)
        Next

        ' Trim removes outer whitespace, then every run of spaces, tabs or line breaks becomes one
        ' space before the split. For example "  3  0\t 5 " becomes "3 0 5" and then {"3", "0",
        ' "5"}.
        Return Regex.Replace(SB.ToString.Trim, "\s+", " ").Split(" "c)

    End Function

    ''' <summary>
    ''' Tokenizes lines startIndex up to but not including stopIndex, which is how the loaders take
    ''' one record's block of lines. An empty range returns an empty array.
    ''' </summary>
    Friend Function ParseLines(ByVal lines As List(Of String), ByVal startIndex As Integer, ByVal stopIndex As Integer) As String()

        Dim SB As New StringBuilder

        For i = startIndex To stopIndex - 1
            ' Fixed-width numbers can touch, as in "1.5-2.3E-01". Putting a space before every
            ' sign gives "1.5 -2.3E -01", and restoring "E -" to "E-" rejoins the exponent, giving
            ' "1.5" and "-2.3E-01". The same two steps apply to "+". Lines are appended with no
            ' separator, as in the other overload.
            SB.Append(lines(i).Replace("-", " -").Replace("E -", "E-").Replace("+", " +").Replace("E +", "E+")) 'have to put space between numbers that don't always have spaces
        Next

        ' Only the space character separates tokens here; RemoveEmptyEntries drops the empty
        ' strings left by consecutive spaces. A tab inside a line stays part of a token.
        Return SB.ToString.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)

    End Function

#End Region

#Region " Load Methods "

    ''' <summary>
    ''' Reads the CONTROL section as one token stream; the positions below are fixed, so a section
    ''' with fewer than 19 tokens throws at the first missing index and leaves every later count at
    ''' its previous value.
    ''' </summary>
    Friend Sub LoadControl(ByVal file As System.IO.StreamReader)

        ' Uses the whole-section ParseLines, so the counts may be spread over any number of lines.
        Dim CntrlSec() As String = ParseLines(ReadSection(file))

        NumElements = Integer.Parse(CntrlSec(0))
        NumNozzles = Integer.Parse(CntrlSec(1))
        NumHangers = Integer.Parse(CntrlSec(2))
        NumNodeNames = Integer.Parse(CntrlSec(3))
        NumReducers = Integer.Parse(CntrlSec(4))
        NumFlanges = Integer.Parse(CntrlSec(5))
        NumBends = Integer.Parse(CntrlSec(6))
        NumRigids = Integer.Parse(CntrlSec(7))
        NumExpansionJoints = Integer.Parse(CntrlSec(8))
        NumRestraints = Integer.Parse(CntrlSec(9))
        NumDisplacements = Integer.Parse(CntrlSec(10))
        NumForceMoments = Integer.Parse(CntrlSec(11))
        NumUniformLoads = Integer.Parse(CntrlSec(12))
        NumWindLoads = Integer.Parse(CntrlSec(13))
        NumElementOffsets = Integer.Parse(CntrlSec(14))
        NumAllowableStresses = Integer.Parse(CntrlSec(15))
        ' Token 17 is IZUP, so the equipment limit count sits after it at token 18 rather than
        ' next to the other counts.
        NumIntersections = Integer.Parse(CntrlSec(16))  'This is the number of SIF & Tee items.
        IZUP = Integer.Parse(CntrlSec(17))
        NumEquipmentLimits = Integer.Parse(CntrlSec(18))

    End Sub

    ''' <summary>
    ''' Reads NumElements records, each spanning the same number of lines. Fields 0 to 52 come from
    ''' fixed leading positions and the fourteen index fields from positions counted back from the
    ''' end of the record.
    ''' </summary>
    Friend Sub LoadElements(ByVal file As System.IO.StreamReader)

        ' Returning before ReadSection leaves the section's lines for the constructor's loop to
        ' discard.
        If NumElements = 0 Then Exit Sub
        ' From here any failing statement is skipped and execution moves to the next one. A bad
        ' token leaves that field at its default, an element whose token is missing is still
        ' added, and no error reaches the constructor's Catch.
        On Error Resume Next

        Elements.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        ' Assumes every record has the same number of lines. For example 12 lines and 4 elements
        ' give 3 lines each. With 13 lines the division still gives 3 and the last line is never
        ' read; with fewer lines than elements it gives 0 and every record is empty.
        Dim LineCount As Integer = ListOfLines.Count \ NumElements  'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumElements - 1

            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            ' The list was cleared above, so the new element is at index i and the With block
            ' addresses it.
            Elements.Add(New CNFElement)
            With Elements(i)
                .FromNode = Double.Parse(CntrlSec(0), CultureInfoObj)
                .ToNode = Double.Parse(CntrlSec(1), CultureInfoObj)
                .DeltaX = Double.Parse(CntrlSec(2), CultureInfoObj)
                .DeltaY = Double.Parse(CntrlSec(3), CultureInfoObj)
                .DeltaZ = Double.Parse(CntrlSec(4), CultureInfoObj)
                .Diameter = Double.Parse(CntrlSec(5), CultureInfoObj)
                .WallThickness = Double.Parse(CntrlSec(6), CultureInfoObj)
                .InsulationThickness = Double.Parse(CntrlSec(7), CultureInfoObj)
                .CorrosionAllowance = Double.Parse(CntrlSec(8), CultureInfoObj)
                ' Temperatures and Pressures are 1-based: tokens 9 to 17 fill slots 1 to 9 and
                ' tokens 18 to 26 fill slots 1 to 9 of Pressures; slot 0 is never set.
                .Temperatures(1) = Double.Parse(CntrlSec(9), CultureInfoObj)
                .Temperatures(2) = Double.Parse(CntrlSec(10), CultureInfoObj)
                .Temperatures(3) = Double.Parse(CntrlSec(11), CultureInfoObj)
                .Temperatures(4) = Double.Parse(CntrlSec(12), CultureInfoObj)
                .Temperatures(5) = Double.Parse(CntrlSec(13), CultureInfoObj)
                .Temperatures(6) = Double.Parse(CntrlSec(14), CultureInfoObj)
                .Temperatures(7) = Double.Parse(CntrlSec(15), CultureInfoObj)
                .Temperatures(8) = Double.Parse(CntrlSec(16), CultureInfoObj)
                .Temperatures(9) = Double.Parse(CntrlSec(17), CultureInfoObj)
                .Pressures(1) = Double.Parse(CntrlSec(18), CultureInfoObj)
                .Pressures(2) = Double.Parse(CntrlSec(19), CultureInfoObj)
                .Pressures(3) = Double.Parse(CntrlSec(20), CultureInfoObj)
                .Pressures(4) = Double.Parse(CntrlSec(21), CultureInfoObj)
                .Pressures(5) = Double.Parse(CntrlSec(22), CultureInfoObj)
                .Pressures(6) = Double.Parse(CntrlSec(23), CultureInfoObj)
                .Pressures(7) = Double.Parse(CntrlSec(24), CultureInfoObj)
                .Pressures(8) = Double.Parse(CntrlSec(25), CultureInfoObj)
                .Pressures(9) = Double.Parse(CntrlSec(26), CultureInfoObj)
                .ElasticModulusCold = Double.Parse(CntrlSec(27), CultureInfoObj)
                .PoissonRatio = Double.Parse(CntrlSec(28), CultureInfoObj)
                .PipeDensity = Double.Parse(CntrlSec(29), CultureInfoObj)
                .InsulationDensity = Double.Parse(CntrlSec(30), CultureInfoObj)
                .FluidDensity = Double.Parse(CntrlSec(31), CultureInfoObj)
                .MinusMillTolerance = Double.Parse(CntrlSec(32), CultureInfoObj)
                .PlusMillTolerance = Double.Parse(CntrlSec(33), CultureInfoObj)
                .SeamWeld = Double.Parse(CntrlSec(34), CultureInfoObj)
                .HydroPressure = Double.Parse(CntrlSec(35), CultureInfoObj)
                .ElasticModulusHot(1) = Double.Parse(CntrlSec(36), CultureInfoObj)  'There are 9 Elastic Values
                .ElasticModulusHot(2) = Double.Parse(CntrlSec(37), CultureInfoObj)
                .ElasticModulusHot(3) = Double.Parse(CntrlSec(38), CultureInfoObj)
                .ElasticModulusHot(4) = Double.Parse(CntrlSec(39), CultureInfoObj)
                .ElasticModulusHot(5) = Double.Parse(CntrlSec(40), CultureInfoObj)
                .ElasticModulusHot(6) = Double.Parse(CntrlSec(41), CultureInfoObj)
                .ElasticModulusHot(7) = Double.Parse(CntrlSec(42), CultureInfoObj)
                .ElasticModulusHot(8) = Double.Parse(CntrlSec(43), CultureInfoObj)
                .ElasticModulusHot(9) = Double.Parse(CntrlSec(44), CultureInfoObj)
                .wL = Double.Parse(CntrlSec(45), CultureInfoObj)
                .AngleToEnd = Double.Parse(CntrlSec(46), CultureInfoObj)
                .AngleFromEnd = Double.Parse(CntrlSec(47), CultureInfoObj)
                .CladdingThickness = Double.Parse(CntrlSec(48), CultureInfoObj)
                .CladdingDensity = Double.Parse(CntrlSec(49), CultureInfoObj)
                .CladdingWeightLength = Double.Parse(CntrlSec(50), CultureInfoObj)
                .RefractoryThickness = Double.Parse(CntrlSec(51), CultureInfoObj)
                .RefractoryDensity = Double.Parse(CntrlSec(52), CultureInfoObj)

                ' Counting from the end keeps the index fields aligned even if the record holds a
                ' different number of tokens before them. With 68 tokens, start is 53, the indexes
                ' come from tokens 53 to 66, and the final token 67 is not read.
                Dim start As Integer = CntrlSec.Length - 15 'First 53 entries in CNFElement are explicit, see order above.
                .BendIndex = Integer.Parse(CntrlSec(start), CultureInfoObj) 'See order in CNFElement class.
                .RigidIndex = Integer.Parse(CntrlSec(start + 1), CultureInfoObj)
                .ExpansionJointIndex = Integer.Parse(CntrlSec(start + 2), CultureInfoObj)
                .RestraintIndex = Integer.Parse(CntrlSec(start + 3), CultureInfoObj)
                .DisplacementIndex = Integer.Parse(CntrlSec(start + 4), CultureInfoObj)
                .ForceIndex = Integer.Parse(CntrlSec(start + 5), CultureInfoObj)
                .UniformLoadIndex = Integer.Parse(CntrlSec(start + 6), CultureInfoObj)
                .WindLoadIndex = Integer.Parse(CntrlSec(start + 7), CultureInfoObj)
                .ElementOffsetIndex = Integer.Parse(CntrlSec(start + 8), CultureInfoObj)
                .AllowableStressIndex = Integer.Parse(CntrlSec(start + 9), CultureInfoObj)
                .IntersectionIndex = Integer.Parse(CntrlSec(start + 10), CultureInfoObj)
                .NodeNameIndex = Integer.Parse(CntrlSec(start + 11), CultureInfoObj)
                .ReducerIndex = Integer.Parse(CntrlSec(start + 12), CultureInfoObj)
                .FlangeIndex = Integer.Parse(CntrlSec(start + 13), CultureInfoObj)
            End With
            ' Moves to the first line of the next record; the block size never changes within a
            ' section.
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Node names are kept as the raw tokens rather than parsed numbers. Unlike LoadElements there
    ''' is no On Error Resume Next, so a failure ends the section and keeps the names added so far.
    ''' </summary>
    Friend Sub LoadNodeNames(ByVal file As System.IO.StreamReader)

        If NumNodeNames = 0 Then Exit Sub
        NodeNames.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumNodeNames     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumNodeNames - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            NodeNames.Add(New CNFNodeName)
            With NodeNames(i)
                ' Tokens are split on spaces, so a name containing a space ends up split across
                ' tokens: FromNode gets the first word and ToNode the second.
                .FromNode = CntrlSec(0).Trim
                If CntrlSec.Length > 1 Then
                    .ToNode = CntrlSec(1).Trim
                Else
                    ' A record with a single token gets a ToNode of "0", since the Integer is
                    ' converted to the String property.
                    .ToNode = 0
                End If
            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' Each bend record supplies 13 tokens in fixed order; Type and SeamWeld are stored as Double
    ''' and only converted to Integer codes when the bend is printed.
    ''' </summary>
    Friend Sub LoadBends(ByVal file As System.IO.StreamReader)

        If NumBends = 0 Then Exit Sub
        Bends.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumBends     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumBends - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Bends.Add(New CNFBend)
            With Bends(i)
                .Radius = Double.Parse(CntrlSec(0), CultureInfoObj)
                .Type = Double.Parse(CntrlSec(1), CultureInfoObj)
                .AngleToNode1 = Double.Parse(CntrlSec(2), CultureInfoObj)
                .Node1 = Double.Parse(CntrlSec(3), CultureInfoObj)
                .AngleToNode2 = Double.Parse(CntrlSec(4), CultureInfoObj)
                .Node2 = Double.Parse(CntrlSec(5), CultureInfoObj)
                .AngleToNode3 = Double.Parse(CntrlSec(6), CultureInfoObj)
                .Node3 = Double.Parse(CntrlSec(7), CultureInfoObj)
                .MiterCuts = Double.Parse(CntrlSec(8), CultureInfoObj)
                .FittingThickness = Double.Parse(CntrlSec(9), CultureInfoObj)
                .SeamWeld = Double.Parse(CntrlSec(10), CultureInfoObj)
                .FlexibilityFactor = Double.Parse(CntrlSec(11), CultureInfoObj)
                .WeldStrengthReductionFactor = Double.Parse(CntrlSec(12), CultureInfoObj)
            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' Only the first token of each rigid record is read; any further tokens in the record are
    ''' ignored.
    ''' </summary>
    Friend Sub LoadRigids(ByVal file As System.IO.StreamReader)

        If NumRigids = 0 Then Exit Sub
        Rigids.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumRigids     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumRigids - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Rigids.Add(New CNFRigid)
            With Rigids(i)
                .Weight = Double.Parse(CntrlSec(0), CultureInfoObj)
            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' Each record needs at least five tokens: the four stiffnesses followed by the diameter.
    ''' </summary>
    Friend Sub LoadExpansionJoints(ByVal file As System.IO.StreamReader)

        If NumExpansionJoints = 0 Then Exit Sub
        ExpansionJoints.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumExpansionJoints     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumExpansionJoints - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            ExpansionJoints.Add(New CNFExpansionJoint)
            With ExpansionJoints(i)
                .AxialStiffness = Double.Parse(CntrlSec(0), CultureInfoObj)
                .TransverseStiffness = Double.Parse(CntrlSec(1), CultureInfoObj)
                .BendingStiffness = Double.Parse(CntrlSec(2), CultureInfoObj)
                .TorsionalStiffness = Double.Parse(CntrlSec(3), CultureInfoObj)
                .Diameter = Double.Parse(CntrlSec(4), CultureInfoObj)
            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' Each record needs nine tokens: node, type, stiffness, gap, friction, connecting node and
    ''' three direction cosines.
    ''' </summary>
    Friend Sub LoadRestraints(ByVal file As System.IO.StreamReader)

        If NumRestraints = 0 Then Exit Sub
        Restraints.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumRestraints     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumRestraints - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Restraints.Add(New CNFRestraint)
            With Restraints(i)
                .Node = Double.Parse(CntrlSec(0), CultureInfoObj)
                .Type = Double.Parse(CntrlSec(1), CultureInfoObj)
                .Stiffness = Double.Parse(CntrlSec(2), CultureInfoObj)
                .Gap = Double.Parse(CntrlSec(3), CultureInfoObj)
                .FrictionCoeff = Double.Parse(CntrlSec(4), CultureInfoObj)
                .ConnectingNode = Double.Parse(CntrlSec(5), CultureInfoObj)
                .CosX = Double.Parse(CntrlSec(6), CultureInfoObj)
                .CosY = Double.Parse(CntrlSec(7), CultureInfoObj)
                .CosZ = Double.Parse(CntrlSec(8), CultureInfoObj)
            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record holds two nodes and nine six-value vectors for each, 110 tokens in all:
    ''' FirstNode at token 0, its vectors at 1 to 54, SecondNode at 55 and its vectors at 56 to 109.
    ''' A shorter record throws and ends the section.
    ''' </summary>
    Friend Sub LoadDisplacements(ByVal file As System.IO.StreamReader)

        If NumDisplacements = 0 Then Exit Sub
        Displacements.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumDisplacements     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumDisplacements - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Displacements.Add(New CNFDisplacement)
            With Displacements(i)
                .FirstNode = Double.Parse(CntrlSec(0), CultureInfoObj)

                .SecondNode = Double.Parse(CntrlSec(55), CultureInfoObj)
                For V = 1 To 9
                    ' Each vector takes six consecutive tokens. For V = 2, index1 is 7, so the
                    ' first node's vector uses tokens 7 to 12, and index2 is 62, so the second
                    ' node's uses 62 to 67. V = 9 ends at token 54 and at token 109.
                    Dim index1 As Integer = (1 + (6 * (V - 1))) 'Vector #1
                    Dim index2 As Integer = index1 + 55         'Vector #2
                    .FirstVectors(V) = New CNFDisplacement.CNFVector(Double.Parse(CntrlSec(index1), CultureInfoObj), Double.Parse(CntrlSec(index1 + 1), CultureInfoObj), Double.Parse(CntrlSec(index1 + 2), CultureInfoObj), Double.Parse(CntrlSec(index1 + 3), CultureInfoObj), Double.Parse(CntrlSec(index1 + 4), CultureInfoObj), Double.Parse(CntrlSec(index1 + 5), CultureInfoObj))
                    .SecondVectors(V) = New CNFDisplacement.CNFVector(Double.Parse(CntrlSec(index2), CultureInfoObj), Double.Parse(CntrlSec(index2 + 1), CultureInfoObj), Double.Parse(CntrlSec(index2 + 2), CultureInfoObj), Double.Parse(CntrlSec(index2 + 3), CultureInfoObj), Double.Parse(CntrlSec(index2 + 4), CultureInfoObj), Double.Parse(CntrlSec(index2 + 5), CultureInfoObj))
                Next
            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Uses the same 110-token layout as LoadDisplacements: FirstNode at 0, its vectors at 1 to 54,
    ''' SecondNode at 55, and its vectors at 56 to 109, with forces before moments in each vector.
    ''' </summary>
    Friend Sub LoadForceMoments(ByVal file As System.IO.StreamReader)

        If NumForceMoments = 0 Then Exit Sub
        ForceMoments.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumForceMoments     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumForceMoments - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            ForceMoments.Add(New CNFForceMoment)
            With ForceMoments(i)
                .FirstNode = Double.Parse(CntrlSec(0), CultureInfoObj)

                .SecondNode = Double.Parse(CntrlSec(55), CultureInfoObj)
                For V = 1 To 9
                    Dim index1 As Integer = (1 + (6 * (V - 1))) 'Vector #1
                    Dim index2 As Integer = index1 + 55         'Vector #2
                    .FirstVectors(V) = New CNFForceMoment.CNFVector(Double.Parse(CntrlSec(index1), CultureInfoObj), Double.Parse(CntrlSec(index1 + 1), CultureInfoObj), Double.Parse(CntrlSec(index1 + 2), CultureInfoObj), Double.Parse(CntrlSec(index1 + 3), CultureInfoObj), Double.Parse(CntrlSec(index1 + 4), CultureInfoObj), Double.Parse(CntrlSec(index1 + 5), CultureInfoObj))
                    .SecondVectors(V) = New CNFForceMoment.CNFVector(Double.Parse(CntrlSec(index2), CultureInfoObj), Double.Parse(CntrlSec(index2 + 1), CultureInfoObj), Double.Parse(CntrlSec(index2 + 2), CultureInfoObj), Double.Parse(CntrlSec(index2 + 3), CultureInfoObj), Double.Parse(CntrlSec(index2 + 4), CultureInfoObj), Double.Parse(CntrlSec(index2 + 5), CultureInfoObj))
                Next
            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record holds three groups of four tokens, read as X, Y and Z values followed by the
    ''' flag value, for groups 1, 2 and 3 in that order.
    ''' </summary>
    Friend Sub LoadUniformLoads(ByVal file As System.IO.StreamReader)

        If NumUniformLoads = 0 Then Exit Sub
        UniformLoads.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumUniformLoads     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumUniformLoads - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            UniformLoads.Add(New CNFUniformLoad)
            With UniformLoads(i)
                .UX1 = Double.Parse(CntrlSec(0), CultureInfoObj)
                .UY1 = Double.Parse(CntrlSec(1), CultureInfoObj)
                .UZ1 = Double.Parse(CntrlSec(2), CultureInfoObj)
                .Gflag1 = Double.Parse(CntrlSec(3), CultureInfoObj)
                .UX2 = Double.Parse(CntrlSec(4), CultureInfoObj)
                .UY2 = Double.Parse(CntrlSec(5), CultureInfoObj)
                .UZ2 = Double.Parse(CntrlSec(6), CultureInfoObj)
                .Gflag2 = Double.Parse(CntrlSec(7), CultureInfoObj)
                .UX3 = Double.Parse(CntrlSec(8), CultureInfoObj)
                .UY3 = Double.Parse(CntrlSec(9), CultureInfoObj)
                .UZ3 = Double.Parse(CntrlSec(10), CultureInfoObj)
                .Gflag3 = Double.Parse(CntrlSec(11), CultureInfoObj)
            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record needs six tokens; EntryType is kept as a Double and converted to a code only
    ''' when printed.
    ''' </summary>
    Friend Sub LoadWindLoads(ByVal file As System.IO.StreamReader)

        If NumWindLoads = 0 Then Exit Sub
        WindLoads.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumWindLoads     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumWindLoads - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            WindLoads.Add(New CNFWindLoad)
            With WindLoads(i)
                .EntryType = Double.Parse(CntrlSec(0), CultureInfoObj)
                .ShapeFactor = Double.Parse(CntrlSec(1), CultureInfoObj)
                .AddedMassCoeff = Double.Parse(CntrlSec(2), CultureInfoObj)
                .LiftCoeff = Double.Parse(CntrlSec(3), CultureInfoObj)
                .MarineGrowth = Double.Parse(CntrlSec(4), CultureInfoObj)
                .MarineGrowthDensity = Double.Parse(CntrlSec(5), CultureInfoObj)
            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record needs six tokens: the from-node offsets in X, Y, Z, then the to-node offsets in
    ''' X, Y, Z.
    ''' </summary>
    Friend Sub LoadElementOffsets(ByVal file As System.IO.StreamReader)

        If NumElementOffsets = 0 Then Exit Sub
        ElementOffsets.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumElementOffsets     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumElementOffsets - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            ElementOffsets.Add(New CNFElementOffset)
            With ElementOffsets(i)
                .ElementFromNodeOffsetX = Double.Parse(CntrlSec(0), CultureInfoObj)
                .ElementFromNodeOffsetY = Double.Parse(CntrlSec(1), CultureInfoObj)
                .ElementFromNodeOffsetZ = Double.Parse(CntrlSec(2), CultureInfoObj)
                .ElementToNodeOffsetX = Double.Parse(CntrlSec(3), CultureInfoObj)
                .ElementToNodeOffsetY = Double.Parse(CntrlSec(4), CultureInfoObj)
                .ElementToNodeOffsetZ = Double.Parse(CntrlSec(5), CultureInfoObj)
            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record needs 126 tokens. Hot allowables and reduction factors are split in two runs:
    ''' slots 1 to 3 come before the scalar values and slots 4 to 9 after the code ID.
    ''' </summary>
    Friend Sub LoadAllowableStresses(ByVal file As System.IO.StreamReader)

        If NumAllowableStresses = 0 Then Exit Sub
        AllowableStresses.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumAllowableStresses     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumAllowableStresses - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            AllowableStresses.Add(New CNFAllowableStress)
            With AllowableStresses(i)
                .ColdAllowableStress = Double.Parse(CntrlSec(0), CultureInfoObj)
                .HotAllowableStresses(1) = Double.Parse(CntrlSec(1), CultureInfoObj)
                .HotAllowableStresses(2) = Double.Parse(CntrlSec(2), CultureInfoObj)
                .HotAllowableStresses(3) = Double.Parse(CntrlSec(3), CultureInfoObj)
                .ReductionFactors(1) = Double.Parse(CntrlSec(4), CultureInfoObj)
                .ReductionFactors(2) = Double.Parse(CntrlSec(5), CultureInfoObj)
                .ReductionFactors(3) = Double.Parse(CntrlSec(6), CultureInfoObj)
                .Eff = Double.Parse(CntrlSec(7), CultureInfoObj)
                .Sy = Double.Parse(CntrlSec(8), CultureInfoObj)
                .Fac = Double.Parse(CntrlSec(9), CultureInfoObj)
                .Pmax = Double.Parse(CntrlSec(10), CultureInfoObj)
                .PipingCodeID = Double.Parse(CntrlSec(11), CultureInfoObj)
                ' Tokens 12 to 17 continue HotAllowableStresses at slot 4, and tokens 18 to 23
                ' continue ReductionFactors at slot 4.
                .HotAllowableStresses(4) = Double.Parse(CntrlSec(12), CultureInfoObj)
                .HotAllowableStresses(5) = Double.Parse(CntrlSec(13), CultureInfoObj)
                .HotAllowableStresses(6) = Double.Parse(CntrlSec(14), CultureInfoObj)
                .HotAllowableStresses(7) = Double.Parse(CntrlSec(15), CultureInfoObj)
                .HotAllowableStresses(8) = Double.Parse(CntrlSec(16), CultureInfoObj)
                .HotAllowableStresses(9) = Double.Parse(CntrlSec(17), CultureInfoObj)
                .ReductionFactors(4) = Double.Parse(CntrlSec(18), CultureInfoObj)
                .ReductionFactors(5) = Double.Parse(CntrlSec(19), CultureInfoObj)
                .ReductionFactors(6) = Double.Parse(CntrlSec(20), CultureInfoObj)
                .ReductionFactors(7) = Double.Parse(CntrlSec(21), CultureInfoObj)
                .ReductionFactors(8) = Double.Parse(CntrlSec(22), CultureInfoObj)
                .ReductionFactors(9) = Double.Parse(CntrlSec(23), CultureInfoObj)


                ' The ten tables are stored as consecutive runs of eight tokens. For x = 1 the
                ' reads come from tokens 24, 32, 40, 48, 56, 64, 72, 80, 88 and 96; for x = 8 from
                ' 31, 39, 47, 55, 63, 71, 79, 87, 95 and 103.
                For x = 1 To 8 '0 to 7 described in der. note in interface file.
                    .ButtWeldCycles(x) = Double.Parse(CntrlSec(23 + x), CultureInfoObj)
                    .ButtWeldStresses(x) = Double.Parse(CntrlSec(31 + x), CultureInfoObj)
                    .FilletWeldCycles(x) = Double.Parse(CntrlSec(39 + x), CultureInfoObj)
                    .FilletWeldStresses(x) = Double.Parse(CntrlSec(47 + x), CultureInfoObj)
                    .ClassFCycles(x) = Double.Parse(CntrlSec(55 + x), CultureInfoObj)
                    .ClassFStresses(x) = Double.Parse(CntrlSec(63 + x), CultureInfoObj)
                    .ClassGCycles(x) = Double.Parse(CntrlSec(71 + x), CultureInfoObj)
                    .ClassGStresses(x) = Double.Parse(CntrlSec(79 + x), CultureInfoObj)
                    .ClassWCycles(x) = Double.Parse(CntrlSec(87 + x), CultureInfoObj)
                    .ClassWStresses(x) = Double.Parse(CntrlSec(95 + x), CultureInfoObj)
                Next

                ' Tokens 104 to 107 follow the last run of eight, whose final token is 103.
                .ElasticModulusCorrection = Double.Parse(CntrlSec(104), CultureInfoObj)
                .Item106 = Double.Parse(CntrlSec(105), CultureInfoObj)
                .UTSAmbient = Double.Parse(CntrlSec(106), CultureInfoObj)
                .AllowableSyStValue = Double.Parse(CntrlSec(107), CultureInfoObj)


                ' SyValues come from tokens 108 to 116 and UTSValues from 117 to 125, which makes
                ' 125 the highest token read.
                For x = 1 To 9
                    .SyValues(x) = Double.Parse(CntrlSec(107 + x), CultureInfoObj)
                    .UTSValues(x) = Double.Parse(CntrlSec(116 + x), CultureInfoObj)
                Next


            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record needs at least 26 tokens. Tokens 0 to 17 fill the leading fields in order,
    ''' tokens 18 to 21 are not read, and tokens 22 to 25 fill the notes and the axial and torsion
    ''' indexes.
    ''' </summary>
    Friend Sub LoadIntersections(ByVal file As System.IO.StreamReader)

        If NumIntersections = 0 Then Exit Sub
        Intersections.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumIntersections     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumIntersections - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Intersections.Add(New CNFIntersection)
            With Intersections(i)
                .Node = Double.Parse(CntrlSec(0), CultureInfoObj)
                .Type = Double.Parse(CntrlSec(1), CultureInfoObj)
                .InPlaneSIF = Double.Parse(CntrlSec(2), CultureInfoObj)
                .OutPlaneSIF = Double.Parse(CntrlSec(3), CultureInfoObj)
                .Weld = Double.Parse(CntrlSec(4), CultureInfoObj)
                .Fillet = Double.Parse(CntrlSec(5), CultureInfoObj)
                .PadThickness = Double.Parse(CntrlSec(6), CultureInfoObj)
                .FittingOutsideRadius = Double.Parse(CntrlSec(7), CultureInfoObj)
                .CrotchRadius = Double.Parse(CntrlSec(8), CultureInfoObj)
                .WeldID = Double.Parse(CntrlSec(9), CultureInfoObj)
                .B1 = Double.Parse(CntrlSec(10), CultureInfoObj)
                .B2 = Double.Parse(CntrlSec(11), CultureInfoObj)
                .InPlaneIndex = Double.Parse(CntrlSec(12), CultureInfoObj)
                .OutPlaneIndex = Double.Parse(CntrlSec(13), CultureInfoObj)
                .TorsionSIF = Double.Parse(CntrlSec(14), CultureInfoObj)
                .AxialSIF = Double.Parse(CntrlSec(15), CultureInfoObj)
                .PressureSIF = Double.Parse(CntrlSec(16), CultureInfoObj)
                .PressureIndex = Double.Parse(CntrlSec(17), CultureInfoObj)
                ' The jump from token 17 to token 22 is deliberate in the index arithmetic;
                ' shifting either range would assign the notes and indexes from the wrong tokens.
                .Notes1 = Double.Parse(CntrlSec(22), CultureInfoObj)
                .Notes2 = Double.Parse(CntrlSec(23), CultureInfoObj)
                .AxialIndex = Double.Parse(CntrlSec(24), CultureInfoObj)
                .TorsionIndex = Double.Parse(CntrlSec(25), CultureInfoObj)

            End With
            Index += LineCount
        Next
    End Sub

    ''' <summary>
    ''' Each record needs five tokens: second diameter, second thickness, angle, then R1 and R2.
    ''' </summary>
    Friend Sub LoadReducers(ByVal file As System.IO.StreamReader)

        If NumReducers = 0 Then Exit Sub
        Reducers.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumReducers     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumReducers - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Reducers.Add(New CNFReducer)
            With Reducers(i)

                .SecondDiameter = Double.Parse(CntrlSec(0), CultureInfoObj)
                .SecondThickness = Double.Parse(CntrlSec(1), CultureInfoObj)
                .AlphaAngle = Double.Parse(CntrlSec(2), CultureInfoObj)
                .R1 = Double.Parse(CntrlSec(3), CultureInfoObj)
                .R2 = Double.Parse(CntrlSec(4), CultureInfoObj)

            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' The first three tokens are common to both flange methods; the Method value read from token 1
    ''' decides how the rest of the record is read.
    ''' </summary>
    Friend Sub LoadFlanges(ByVal file As System.IO.StreamReader)

        If NumFlanges = 0 Then Exit Sub
        Flanges.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumFlanges     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumFlanges - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            Flanges.Add(New CNFFlange)
            With Flanges(i)

                .FromTo = Double.Parse(CntrlSec(0), CultureInfoObj)
                .Method = Double.Parse(CntrlSec(1), CultureInfoObj)
                .Diameter = Double.Parse(CntrlSec(2), CultureInfoObj)

                ' Method 0 reads class name, temperatures and pressures and leaves BoltArea, SYC
                ' and SY at 0. Any other value reads those and leaves the 24-entry tables at 0.
                ' The check is an exact comparison, so a value such as 0.5 takes the second
                ' branch.
                If .Method = 0 Then 'Piping Code Flange

                    ' The class name is taken as a single raw token, so it cannot contain a space.
                    .ClassName = CntrlSec(14)
                    For Temp = 1 To 24
                        ' IsNumeric guards each table entry, so a non-numeric token leaves
                        ' that slot at 0 and does not fail the flange. The index must still
                        ' exist, so a record shorter than 63 tokens throws. Temperatures come
                        ' from tokens 15 to 38.
                        If IsNumeric(CntrlSec(14 + Temp)) Then .Temperatures(Temp) = Double.Parse(CntrlSec(14 + Temp), CultureInfoObj)
                        If IsNumeric(CntrlSec(38 + Temp)) Then .Pressures(Temp) = Double.Parse(CntrlSec(38 + Temp), CultureInfoObj)
                    Next

                Else 'Structural Code

                    ' In this branch the record needs 15 tokens: bolt area at 3, SYC at 4, SY
                    ' slots 1 to 9 at 5 to 13, and the class name at 14.
                    .BoltArea = Double.Parse(CntrlSec(3), CultureInfoObj)
                    .SYC = Double.Parse(CntrlSec(4), CultureInfoObj)

                    .SY(1) = Double.Parse(CntrlSec(5), CultureInfoObj)
                    .SY(2) = Double.Parse(CntrlSec(6), CultureInfoObj)
                    .SY(3) = Double.Parse(CntrlSec(7), CultureInfoObj)
                    .SY(4) = Double.Parse(CntrlSec(8), CultureInfoObj)
                    .SY(5) = Double.Parse(CntrlSec(9), CultureInfoObj)
                    .SY(6) = Double.Parse(CntrlSec(10), CultureInfoObj)
                    .SY(7) = Double.Parse(CntrlSec(11), CultureInfoObj)
                    .SY(8) = Double.Parse(CntrlSec(12), CultureInfoObj)
                    .SY(9) = Double.Parse(CntrlSec(13), CultureInfoObj)

                    .ClassName = CntrlSec(14)
                End If

            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' Each record needs twelve tokens: node, six limiting loads, three axis cosines, the flange
    ''' rating and the interaction method.
    ''' </summary>
    Friend Sub LoadEquipmentLimits(ByVal file As System.IO.StreamReader)

        If NumEquipmentLimits = 0 Then Exit Sub
        EquipmentLimits.Clear()
        Dim ListOfLines As List(Of String) = ReadSection(file)
        Dim LineCount As Integer = ListOfLines.Count \ NumEquipmentLimits     'Alternatively could check each loop pass if last char is "-" this could handle variable line length
        Dim Index As Integer = 0
        For i As Integer = 0 To NumEquipmentLimits - 1
            Dim CntrlSec() As String = ParseLines(ListOfLines, Index, Index + LineCount)
            EquipmentLimits.Add(New CNFEquipmentLimit)
            With EquipmentLimits(i)
                .Node = Double.Parse(CntrlSec(0), CultureInfoObj)
                .LimitingLoadFX = Double.Parse(CntrlSec(1), CultureInfoObj)
                .LimitingLoadFY = Double.Parse(CntrlSec(2), CultureInfoObj)
                .LimitingLoadFZ = Double.Parse(CntrlSec(3), CultureInfoObj)
                .LimitingLoadMX = Double.Parse(CntrlSec(4), CultureInfoObj)
                .LimitingLoadMY = Double.Parse(CntrlSec(5), CultureInfoObj)
                .LimitingLoadMZ = Double.Parse(CntrlSec(6), CultureInfoObj)
                .ReferenceAxisCosX = Double.Parse(CntrlSec(7), CultureInfoObj)
                .ReferenceAxisCosY = Double.Parse(CntrlSec(8), CultureInfoObj)
                .ReferenceAxisCosZ = Double.Parse(CntrlSec(9), CultureInfoObj)
                .FlangeRating = Double.Parse(CntrlSec(10), CultureInfoObj)
                .InteractionMethod = Double.Parse(CntrlSec(11), CultureInfoObj)
            End With
            Index += LineCount
        Next

    End Sub

    ''' <summary>
    ''' Reads nothing, so the reader stays at the section's first line and the constructor's loop
    ''' drops its lines one by one.
    ''' </summary>
    Friend Sub LoadMiscellanous(ByVal file As System.IO.StreamReader)

    End Sub

    ''' <summary>
    ''' The section is mixed: its first four lines hold twenty numeric factors and each of the next
    ''' 24 lines holds one label. At least 28 lines are needed, and a shorter section throws at the
    ''' first missing line, leaving UnitData partly filled.
    ''' </summary>
    Friend Sub LoadUnits(ByVal file As System.IO.StreamReader)

        Dim strCntrlSec As List(Of String) = ReadSection(file)
        Dim CntrlSec() As String = ParseLines(strCntrlSec, 0, 4)

        UnitData = New CNFUnitData
        With UnitData
            .LengthConversion = Double.Parse(CntrlSec(0), CultureInfoObj)
            .ForceConversion = Double.Parse(CntrlSec(1), CultureInfoObj)
            .MassConversion = Double.Parse(CntrlSec(2), CultureInfoObj)
            .MomentInputConversion = Double.Parse(CntrlSec(3), CultureInfoObj)
            .MomentOutputConversion = Double.Parse(CntrlSec(4), CultureInfoObj)
            .StressConversion = Double.Parse(CntrlSec(5), CultureInfoObj)
            .TemperatureConversion = Double.Parse(CntrlSec(6), CultureInfoObj)
            .TemperatureOffset = Double.Parse(CntrlSec(7), CultureInfoObj)
            .PressureConversion = Double.Parse(CntrlSec(8), CultureInfoObj)
            .YoungModulusConversion = Double.Parse(CntrlSec(9), CultureInfoObj)
            .PipeDensityConversion = Double.Parse(CntrlSec(10), CultureInfoObj)
            .InsulationDensityConversion = Double.Parse(CntrlSec(11), CultureInfoObj)
            .FluidDensityConversion = Double.Parse(CntrlSec(12), CultureInfoObj)
            .TranslationalStiffnessConversion = Double.Parse(CntrlSec(13), CultureInfoObj)
            .UniformLoadConversion = Double.Parse(CntrlSec(14), CultureInfoObj)
            .WindLoadConversion = Double.Parse(CntrlSec(15), CultureInfoObj)
            .ElevationConversion = Double.Parse(CntrlSec(16), CultureInfoObj)
            .CompoundLengthConversion = Double.Parse(CntrlSec(17), CultureInfoObj)
            .DiameterConversion = Double.Parse(CntrlSec(18), CultureInfoObj)
            .WallThicknessConversion = Double.Parse(CntrlSec(19), CultureInfoObj)
            .UnitSystem = strCntrlSec(4).Trim
            .NominalDiametersAllowed = strCntrlSec(5).Trim
            .LengthLabel = strCntrlSec(6).Trim
            .ForceLabel = strCntrlSec(7).Trim
            .MassLabel = strCntrlSec(8).Trim
            .MomentInputLabel = strCntrlSec(9).Trim
            .MomentOutputLabel = strCntrlSec(10).Trim
            .StressLabel = strCntrlSec(11).Trim
            .TemperatureLabel = strCntrlSec(12).Trim
            .TemperatureOffsetLabel = strCntrlSec(13).Trim
            .PressureLabel = strCntrlSec(14).Trim
            .YoungModulusLabel = strCntrlSec(15).Trim
            .PipeDensityLabel = strCntrlSec(16).Trim
            .InsulationDensityLabel = strCntrlSec(17).Trim
            .FluidDensityLabel = strCntrlSec(18).Trim
            .TranslationalStiffnessLabel = strCntrlSec(19).Trim
            .RotationalStiffnessLabel = strCntrlSec(20).Trim
            .UniformLoadLabel = strCntrlSec(21).Trim
            .GravitationalLoadLabel = strCntrlSec(22).Trim
            .WindLoadLabel = strCntrlSec(23).Trim
            .ElevationLabel = strCntrlSec(24).Trim
            .CompoundLengthLabel = strCntrlSec(25).Trim
            .DiameterLabel = strCntrlSec(26).Trim
            .WallThicknessLabel = strCntrlSec(27).Trim
        End With

    End Sub

    ''' <summary>
    ''' Reads one coordinate per line, skipping the section's first line. Each line must start with
    ''' four numeric tokens, the node then X, Y and Z; any extra tokens are ignored.
    ''' </summary>
    Friend Sub LoadCoordinates(ByVal file As System.IO.StreamReader)
        'This section is unique from all above in that it is a simple list not data associated with each element.

        Coords.Clear()
        Dim strList As List(Of String) = ReadSection(file)
        Dim Index As Integer = 1
        For i As Integer = 1 To strList.Count - 1
            ' A one-line range, so each line is tokenized alone and a coordinate never spans
            ' lines.
            Dim CntrlSec() As String = ParseLines(strList, Index, Index + 1)
            Dim temp As New Coord
            With temp
                .Node = Double.Parse(CntrlSec(0), CultureInfoObj)
                .X = Double.Parse(CntrlSec(1), CultureInfoObj)
                .Y = Double.Parse(CntrlSec(2), CultureInfoObj)
                .Z = Double.Parse(CntrlSec(3), CultureInfoObj)
            End With
            ' CInt rounds to the nearest whole number, with halves going to the even neighbour, so
            ' 1070.0 becomes key 1070 and 10.5 becomes 10. A repeated key throws, leaving the
            ' coordinates added before it.
            Coords.Add(CInt(temp.Node), temp)
            Index += 1
        Next

    End Sub

#End Region

#Region " Storage Classes "

    ''' <summary>
    ''' One element record. The three arrays are used 1-based for the nine values they hold, and the
    ''' fourteen Integer fields hold the index tokens read from the end of the record.
    ''' </summary>
    Friend Class CNFElement
        Friend Property FromNode As Double
        Friend Property ToNode As Double
        Friend Property DeltaX As Double
        Friend Property DeltaY As Double
        Friend Property DeltaZ As Double
        Friend Property Diameter As Double
        Friend Property WallThickness As Double
        Friend Property InsulationThickness As Double
        Friend Property CorrosionAllowance As Double
        Friend Property Temperatures As Double()
        Friend Property Pressures As Double()
        Friend Property ElasticModulusCold As Double
        Friend Property PoissonRatio As Double
        Friend Property PipeDensity As Double
        Friend Property InsulationDensity As Double
        Friend Property FluidDensity As Double
        Friend Property MinusMillTolerance As Double
        Friend Property PlusMillTolerance As Double
        Friend Property SeamWeld As Double
        Friend Property HydroPressure As Double
        Friend Property ElasticModulusHot As Double()
        Friend Property wL As Double
        Friend Property AngleToEnd As Double
        Friend Property AngleFromEnd As Double
        Friend Property CladdingThickness As Double
        Friend Property CladdingDensity As Double
        Friend Property CladdingWeightLength As Double
        Friend Property RefractoryThickness As Double
        Friend Property RefractoryDensity As Double
        Friend Property BendIndex As Integer
        Friend Property RigidIndex As Integer
        Friend Property ExpansionJointIndex As Integer
        Friend Property RestraintIndex As Integer
        Friend Property DisplacementIndex As Integer
        Friend Property ForceIndex As Integer
        Friend Property UniformLoadIndex As Integer
        Friend Property WindLoadIndex As Integer
        Friend Property ElementOffsetIndex As Integer
        Friend Property AllowableStressIndex As Integer
        Friend Property IntersectionIndex As Integer
        Friend Property NodeNameIndex As Integer
        Friend Property ReducerIndex As Integer
        Friend Property FlangeIndex As Integer

        ''' <summary>
        ''' ReDim with an upper bound of 9 makes ten slots, 0 to 9; the loader and ToString use only
        ''' 1 to 9, so slot 0 stays 0.
        ''' </summary>
        Friend Sub New()
            ReDim Temperatures(9)
            ReDim Pressures(9)
            ReDim ElasticModulusHot(9)
        End Sub

        ''' <summary>
        ''' Lists every field in loader order. SeamWeld is converted with CInt before being passed
        ''' to a helper that turns the code into text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("From Node = " & FromNode)
            sb.AppendLine("To Node = " & ToNode)
            sb.AppendLine("Delta X = " & DeltaX)
            sb.AppendLine("Delta Y = " & DeltaY)
            sb.AppendLine("Delta Z = " & DeltaZ)
            sb.AppendLine("Diameter = " & Diameter)
            sb.AppendLine("Wall Thickness = " & WallThickness)
            sb.AppendLine("Insulation Thickness = " & InsulationThickness)
            sb.AppendLine("Corrosion Allowance = " & CorrosionAllowance)
            sb.AppendLine("Temperature #1 = " & Temperatures(1))
            sb.AppendLine("Temperature #2 = " & Temperatures(2))
            sb.AppendLine("Temperature #3 = " & Temperatures(3))
            sb.AppendLine("Temperature #4 = " & Temperatures(4))
            sb.AppendLine("Temperature #5 = " & Temperatures(5))
            sb.AppendLine("Temperature #6 = " & Temperatures(6))
            sb.AppendLine("Temperature #7 = " & Temperatures(7))
            sb.AppendLine("Temperature #8 = " & Temperatures(8))
            sb.AppendLine("Temperature #9 = " & Temperatures(9))
            sb.AppendLine("Pressure #1 = " & Pressures(1))
            sb.AppendLine("Pressure #2 = " & Pressures(2))
            sb.AppendLine("Pressure #3 = " & Pressures(3))
            sb.AppendLine("Pressure #4 = " & Pressures(4))
            sb.AppendLine("Pressure #5 = " & Pressures(5))
            sb.AppendLine("Pressure #6 = " & Pressures(6))
            sb.AppendLine("Pressure #7 = " & Pressures(7))
            sb.AppendLine("Pressure #8 = " & Pressures(8))
            sb.AppendLine("Pressure #9 = " & Pressures(9))
            sb.AppendLine("Elastic Modulus (Cold) = " & ElasticModulusCold)
            sb.AppendLine("Poisson's Ratio = " & PoissonRatio)
            sb.AppendLine("Pipe Density = " & PipeDensity)
            sb.AppendLine("Insulation Density = " & InsulationDensity)
            sb.AppendLine("Fluid Density = " & FluidDensity)
            sb.AppendLine("Minus Mill Tolerance = " & MinusMillTolerance)
            sb.AppendLine("Plus Mill Tolerance = " & PlusMillTolerance)
            sb.AppendLine("Seam Weld = " & CaesarHelper.GetSeamWeldString(CInt(SeamWeld)))
            sb.AppendLine("Hydro Pressure = " & HydroPressure)
            sb.AppendLine("Elastic Modulus (Hot #1) = " & ElasticModulusHot(1))
            sb.AppendLine("Elastic Modulus (Hot #2) = " & ElasticModulusHot(2))
            sb.AppendLine("Elastic Modulus (Hot #3) = " & ElasticModulusHot(3))
            sb.AppendLine("Elastic Modulus (Hot #4) = " & ElasticModulusHot(4))
            sb.AppendLine("Elastic Modulus (Hot #5) = " & ElasticModulusHot(5))
            sb.AppendLine("Elastic Modulus (Hot #6) = " & ElasticModulusHot(6))
            sb.AppendLine("Elastic Modulus (Hot #7) = " & ElasticModulusHot(7))
            sb.AppendLine("Elastic Modulus (Hot #8) = " & ElasticModulusHot(8))
            sb.AppendLine("Elastic Modulus (Hot #9) = " & ElasticModulusHot(9))
            sb.AppendLine("wL Factor = " & wL)
            sb.AppendLine("Orientation Angle (To End) = " & AngleToEnd)
            sb.AppendLine("Orientation Angle (From End) = " & AngleFromEnd)
            sb.AppendLine("Cladding Thickness = " & CladdingThickness)
            sb.AppendLine("Cladding Density = " & CladdingDensity)
            sb.AppendLine("Cladding Weight/Length = " & CladdingWeightLength)
            sb.AppendLine("Refractory Thickness = " & RefractoryThickness)
            sb.AppendLine("Refractory Density = " & RefractoryDensity)

            sb.AppendLine()
            sb.AppendLine("Bend Index = " & BendIndex)
            sb.AppendLine("Rigid Index = " & RigidIndex)
            sb.AppendLine("Expansion Joint Index = " & ExpansionJointIndex)
            sb.AppendLine("Restraint Index = " & RestraintIndex)
            sb.AppendLine("Displacement Index = " & DisplacementIndex)
            sb.AppendLine("Force Index = " & ForceIndex)
            sb.AppendLine("Uniform Load Index = " & UniformLoadIndex)
            sb.AppendLine("Wind Load Index = " & WindLoadIndex)
            sb.AppendLine("Element Offset Index = " & ElementOffsetIndex)
            sb.AppendLine("Allowable Stress Index = " & AllowableStressIndex)
            sb.AppendLine("Intersection Index = " & IntersectionIndex)
            sb.AppendLine("Node Name Index = " & NodeNameIndex)
            sb.AppendLine("Reducer Index = " & ReducerIndex)
            sb.AppendLine("Flange Index = " & FlangeIndex)


            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' Holds node names as raw token strings; ToNode is "0" when the record had only one token.
    ''' </summary>
    Friend Class CNFNodeName
        Friend Property FromNode As String
        Friend Property ToNode As String
    End Class

    ''' <summary>
    ''' One bend record. Type, Node1 to Node3 and MiterCuts are kept as Double, exactly as parsed
    ''' from the tokens.
    ''' </summary>
    Friend Class CNFBend
        Friend Property Radius As Double
        Friend Property Type As Double
        Friend Property AngleToNode1 As Double
        Friend Property Node1 As Double
        Friend Property AngleToNode2 As Double
        Friend Property Node2 As Double
        Friend Property AngleToNode3 As Double
        Friend Property Node3 As Double
        Friend Property MiterCuts As Double
        Friend Property FittingThickness As Double
        Friend Property SeamWeld As Double
        Friend Property FlexibilityFactor As Double
        Friend Property WeldStrengthReductionFactor As Double
        ''' <summary>
        ''' Type and SeamWeld are rounded with CInt and passed to helpers that return text; the
        ''' other fields are printed as stored numbers.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Radius = " & Radius)
            sb.AppendLine("Type = " & CaesarHelper.GetBendTypeString(CInt(Type)))
            sb.AppendLine("Angle to Node #1 = " & AngleToNode1)
            sb.AppendLine("Node #1 = " & Node1)
            sb.AppendLine("Angle to Node #2 = " & AngleToNode2)
            sb.AppendLine("Node #2 = " & Node2)
            sb.AppendLine("Angle to Node #3 = " & AngleToNode3)
            sb.AppendLine("Node #3 = " & Node3)
            sb.AppendLine("# Miter Cuts = " & MiterCuts)
            sb.AppendLine("Fitting Thickness = " & FittingThickness)
            sb.AppendLine("Seam Weld = " & CaesarHelper.GetSeamWeldString(CInt(SeamWeld)))
            sb.AppendLine("Flexibility Factor (K) = " & FlexibilityFactor)
            sb.AppendLine("Weld Strength Reduction Factor (WL) = " & WeldStrengthReductionFactor)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One rigid record; only its weight is kept.
    ''' </summary>
    Friend Class CNFRigid
        Friend Property Weight As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Weight = " & Weight)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One expansion joint record with four stiffnesses and a diameter, all taken from the first
    ''' five tokens.
    ''' </summary>
    Friend Class CNFExpansionJoint
        Friend Property AxialStiffness As Double
        Friend Property TransverseStiffness As Double
        Friend Property BendingStiffness As Double
        Friend Property TorsionalStiffness As Double
        Friend Property Diameter As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Axial Stiffness = " & AxialStiffness)
            sb.AppendLine("Transverse Stiffness = " & TransverseStiffness)
            sb.AppendLine("Bending Stiffness = " & BendingStiffness)
            sb.AppendLine("Torsional Stiffness = " & TorsionalStiffness)
            sb.AppendLine("Diameter = " & Diameter)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One restraint record. Type is printed through a helper after CInt rounding; the direction
    ''' cosines are stored as read, with no normalising.
    ''' </summary>
    Friend Class CNFRestraint
        Friend Property Node As Double
        Friend Property Type As Double
        Friend Property Stiffness As Double
        Friend Property Gap As Double
        Friend Property FrictionCoeff As Double
        Friend Property ConnectingNode As Double
        Friend Property CosX As Double
        Friend Property CosY As Double
        Friend Property CosZ As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Node = " & Node)
            sb.AppendLine("Type = " & CaesarHelper.GetRestraintTypeString(CInt(Type)))
            sb.AppendLine("Stiffness = " & Stiffness)
            sb.AppendLine("Gap = " & Gap)
            sb.AppendLine("Friction Coefficient = " & FrictionCoeff)
            sb.AppendLine("Connecting Node = " & ConnectingNode)
            sb.AppendLine("X-direction Cosine = " & CosX)
            sb.AppendLine("Y-direction Cosine = " & CosY)
            sb.AppendLine("Z-direction Cosine = " & CosZ)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One record pairing two nodes, each with nine vectors of six values. The loader fills vector
    ''' slots 1 to 9 of both arrays.
    ''' </summary>
    Friend Class CNFDisplacement

        '#$ DISPLMNT$$#& SIZE(8F10.3) &
        'VECTOR = NODE OF FROM 8 VECTORS
        '#$ ELEMENT$0$0          0  1         10  2         20  3         30  4         40  5         50  6         60  7         70  8         80  9        90&
        '%       F1070.0 -.5612E-06  .4510E-06  .9742E-06  .1262E-01 -.1250E-01 -.1681E-02  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00       V1
        '%       F1070.0 -.7647E-08  .6238E-09  .1350E-09  .2300E-06 -.3420E-06 -.7181E-08  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00       V2

        Friend Property FirstNode As Double
        Friend Property FirstVectors As CNFVector()
        Friend Property SecondNode As Double
        Friend Property SecondVectors As CNFVector()
        ''' <summary>
        ''' Upper bound 9 gives slots 0 to 9; slot 0 stays Nothing and is never read.
        ''' </summary>
        Friend Sub New()
            ReDim FirstVectors(9)
            ReDim SecondVectors(9)
        End Sub
        ''' <summary>
        ''' Reads the DX to RZ values of slots 1 to 9, so it needs every one of those slots filled,
        ''' as the loader does.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("First Node = " & FirstNode)
            For v = 1 To 9
                sb.AppendLine(String.Format("Vector #{0} = ({1}, {2}, {3}, {4}, {5}, {6})", v, FirstVectors(v).DX, FirstVectors(v).DY, FirstVectors(v).DZ, FirstVectors(v).RX, FirstVectors(v).RY, FirstVectors(v).RZ))
            Next
            sb.AppendLine()
            sb.AppendLine("Second Node = " & SecondNode)
            For v = 1 To 9
                sb.AppendLine(String.Format("Vector #{0} = ({1}, {2}, {3}, {4}, {5}, {6})", v, SecondVectors(v).DX, SecondVectors(v).DY, SecondVectors(v).DZ, SecondVectors(v).RX, SecondVectors(v).RY, SecondVectors(v).RZ))
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Six values in token order: three translations DX, DY, DZ followed by three rotations RX,
        ''' RY, RZ.
        ''' </summary>
        Friend Class CNFVector
            Friend Property DX As Double
            Friend Property DY As Double
            Friend Property DZ As Double
            Friend Property RX As Double
            Friend Property RY As Double
            Friend Property RZ As Double

            Friend Sub New(ByVal dx As Double, dy As Double, dz As Double, rx As Double, ry As Double, rz As Double)
                Me.DX = dx
                Me.DY = dy
                Me.DZ = dz
                Me.RX = rx
                Me.RY = ry
                Me.RZ = rz
            End Sub
        End Class

    End Class

    ''' <summary>
    ''' Same shape as CNFDisplacement, with force and moment vectors instead of translations and
    ''' rotations.
    ''' </summary>
    Friend Class CNFForceMoment

        '#$ FORCMNT$$#& SIZE(8F10.3) &
        'VECTOR = NODE OF FROM 8 VECTORS
        '#$ ELEMENT$0$0          0  1         10  2         20  3         30  4         40  5         50  6         60  7         70  8         80  9        90&
        '%         155.   EMPTY       .5134E-11 -.4639E-11 -.1152E-10 -.1889E-12  .4554E-11 -.9877E-12  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00       V1
        '%          65.   EMPTY      -.6476E-12 -.2982E-11  .1482E-11  .2877E-12  .3532E-11  .1307E-11  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00  .0000E+00       V2
        '%          17.    102.	-81.5	95.8	87.2	-6.96	28.2	1.96	3.3	-1.63	.122	0	0	0

        Friend Property FirstNode As Double
        Friend Property FirstVectors As CNFVector()
        Friend Property SecondNode As Double
        Friend Property SecondVectors As CNFVector()
        ''' <summary>
        ''' Slots 0 to 9 are created; the loader fills 1 to 9 and slot 0 stays Nothing.
        ''' </summary>
        Friend Sub New()
            ReDim FirstVectors(9)
            ReDim SecondVectors(9)
        End Sub
        ''' <summary>
        ''' Like the displacement printout, it reads slots 1 to 9 of both arrays and relies on the
        ''' loader having filled them.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("First Node = " & FirstNode)
            For v = 1 To 9
                sb.AppendLine(String.Format("Vector #{0} = ({1}, {2}, {3}, {4}, {5}, {6})", v, FirstVectors(v).FX, FirstVectors(v).FY, FirstVectors(v).FZ, FirstVectors(v).MX, FirstVectors(v).MY, FirstVectors(v).MZ))
            Next
            sb.AppendLine()
            sb.AppendLine("Second Node = " & SecondNode)
            For v = 1 To 9
                sb.AppendLine(String.Format("Vector #{0} = ({1}, {2}, {3}, {4}, {5}, {6})", v, SecondVectors(v).FX, SecondVectors(v).FY, SecondVectors(v).FZ, SecondVectors(v).MX, SecondVectors(v).MY, SecondVectors(v).MZ))
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Six values in token order: forces FX, FY, FZ followed by moments MX, MY, MZ.
        ''' </summary>
        Friend Class CNFVector
            Friend Property FX As Double
            Friend Property FY As Double
            Friend Property FZ As Double
            Friend Property MX As Double
            Friend Property MY As Double
            Friend Property MZ As Double

            Friend Sub New(ByVal fx As Double, fy As Double, fz As Double, mx As Double, my As Double, mz As Double)
                Me.FX = fx
                Me.FY = fy
                Me.FZ = fz
                Me.MX = mx
                Me.MY = my
                Me.MZ = mz
            End Sub
        End Class

    End Class

    ''' <summary>
    ''' Three load groups, each with X, Y and Z values and a flag; the group number is the suffix,
    ''' and ToString prints the groups separated by blank lines.
    ''' </summary>
    Friend Class CNFUniformLoad
        Friend Property UX1 As Double
        Friend Property UY1 As Double
        Friend Property UZ1 As Double
        Friend Property Gflag1 As Double
        Friend Property UX2 As Double
        Friend Property UY2 As Double
        Friend Property UZ2 As Double
        Friend Property Gflag2 As Double
        Friend Property UX3 As Double
        Friend Property UY3 As Double
        Friend Property UZ3 As Double
        Friend Property Gflag3 As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("UX1 = " & UX1)
            sb.AppendLine("UY1 = " & UY1)
            sb.AppendLine("UZ1 = " & UZ1)
            sb.AppendLine("G-flag 1 = " & Gflag1)
            sb.AppendLine()
            sb.AppendLine("UX2 = " & UX2)
            sb.AppendLine("UY2 = " & UY2)
            sb.AppendLine("UZ2 = " & UZ2)
            sb.AppendLine("G-flag 2 = " & Gflag2)
            sb.AppendLine()
            sb.AppendLine("UX3 = " & UX3)
            sb.AppendLine("UY3 = " & UY3)
            sb.AppendLine("UZ3 = " & UZ3)
            sb.AppendLine("G-flag 3 = " & Gflag3)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One wind record. EntryType is rounded with CInt and turned into text by a helper when
    ''' printed.
    ''' </summary>
    Friend Class CNFWindLoad
        Friend Property EntryType As Double
        Friend Property ShapeFactor As Double
        Friend Property AddedMassCoeff As Double
        Friend Property LiftCoeff As Double
        Friend Property MarineGrowth As Double
        Friend Property MarineGrowthDensity As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Entry Type = " & CaesarHelper.GetWindLoadEntryTypeString(CInt(EntryType)))
            sb.AppendLine("Shape Factor / Wave Drag Coefficient = " & ShapeFactor)
            sb.AppendLine("Added Mass Coefficient = " & AddedMassCoeff)
            sb.AppendLine("Lift Coefficient = " & LiftCoeff)
            sb.AppendLine("Marine Growth = " & MarineGrowth)
            sb.AppendLine("Marine Growth Density = " & MarineGrowthDensity)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' Offsets at the from end and the to end of an element, stored in X, Y, Z order as read.
    ''' </summary>
    Friend Class CNFElementOffset
        Friend Property ElementFromNodeOffsetX As Double
        Friend Property ElementFromNodeOffsetY As Double
        Friend Property ElementFromNodeOffsetZ As Double
        Friend Property ElementToNodeOffsetX As Double
        Friend Property ElementToNodeOffsetY As Double
        Friend Property ElementToNodeOffsetZ As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Element FROM node offset in X-direction = " & ElementFromNodeOffsetX)
            sb.AppendLine("Element FROM node offset in Y-direction = " & ElementFromNodeOffsetY)
            sb.AppendLine("Element FROM node offset in Z-direction = " & ElementFromNodeOffsetZ)
            sb.AppendLine("Element TO node offset in X-direction = " & ElementToNodeOffsetX)
            sb.AppendLine("Element TO node offset in Y-direction = " & ElementToNodeOffsetY)
            sb.AppendLine("Element TO node offset in Z-direction = " & ElementToNodeOffsetZ)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One allowable stress record. Hot stresses, reduction factors and the Sy and UTS values use
    ''' slots 1 to 9; each cycle and stress table uses slots 1 to 8.
    ''' </summary>
    Friend Class CNFAllowableStress

        Friend Property ColdAllowableStress As Double
        Friend Property HotAllowableStresses As Double()
        Friend Property ReductionFactors As Double()
        Friend Property Eff As Double
        Friend Property Sy As Double
        Friend Property Fac As Double
        Friend Property Pmax As Double
        Friend Property PipingCodeID As Double

        'These values are indexed 1 to 8 here, but compose indexes 0-7 in the interface (8 values).
        Friend Property ButtWeldCycles As Double()
        Friend Property ButtWeldStresses As Double()

        Friend Property FilletWeldCycles As Double()
        Friend Property FilletWeldStresses As Double()
        Friend Property ClassFCycles As Double()
        Friend Property ClassFStresses As Double()
        Friend Property ClassGCycles As Double()
        Friend Property ClassGStresses As Double()
        Friend Property ClassWCycles As Double()
        Friend Property ClassWStresses As Double()
        Friend Property ElasticModulusCorrection As Double
        Friend Property Item106 As Double
        Friend Property UTSAmbient As Double
        Friend Property AllowableSyStValue As Double

        Friend Property SyValues As Double()
        Friend Property UTSValues As Double()

        ''' <summary>
        ''' Bound 9 gives ten slots for the 1 to 9 arrays and bound 8 gives nine slots for the 1 to
        ''' 8 tables; slot 0 of each stays 0.
        ''' </summary>
        Friend Sub New()
            ReDim HotAllowableStresses(9)
            ReDim ReductionFactors(9)

            ReDim ButtWeldCycles(8)
            ReDim ButtWeldStresses(8)

            ReDim FilletWeldCycles(8)
            ReDim FilletWeldStresses(8)

            ReDim ClassFCycles(8)
            ReDim ClassFStresses(8)

            ReDim ClassGCycles(8)
            ReDim ClassGStresses(8)

            ReDim ClassWCycles(8)
            ReDim ClassWStresses(8)

            ReDim SyValues(9)
            ReDim UTSValues(9)

        End Sub
        ''' <summary>
        ''' Prints each table as cycle/stress pairs, matching each cycle slot with the stress slot
        ''' of the same number.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim sb As New StringBuilder
            sb.AppendLine("Cold Allowable Stress = " & ColdAllowableStress)
            For x = 1 To 9
                sb.AppendLine("Hot Allowable Stress #" & x & " = " & HotAllowableStresses(x))
            Next
            For x = 1 To 9
                sb.AppendLine("Reduction Factor #" & x & " = " & ReductionFactors(x))
            Next
            sb.AppendLine("Eff = " & Eff)
            sb.AppendLine("Sy = " & Sy)
            sb.AppendLine("Fac = " & Fac)
            sb.AppendLine("Pmax = " & Pmax)
            sb.AppendLine("Piping Code ID = " & PipingCodeID)

            For x = 1 To 8 '0 to 7 described in der note in interface file.
                sb.AppendLine(String.Format("Butt-Weld Cycle/Stress Pair #{0} = {1} / {2}", x, ButtWeldCycles(x), ButtWeldStresses(x)))
            Next

            For x = 1 To 8 '0 to 7 described in der note in interface file.
                sb.AppendLine(String.Format("Fillet-Weld Cycle/Stress Pair #{0} = {1} / {2}", x, FilletWeldCycles(x), FilletWeldStresses(x)))
            Next

            For x = 1 To 8 '0 to 7 described in der note in interface file.
                sb.AppendLine(String.Format("Class F Cycle/Stress Pair #{0} = {1} / {2}", x, ClassFCycles(x), ClassFStresses(x)))
            Next

            For x = 1 To 8 '0 to 7 described in der note in interface file.
                sb.AppendLine(String.Format("Class G Cycle/Stress Pair #{0} = {1} / {2}", x, ClassGCycles(x), ClassGStresses(x)))
            Next

            For x = 1 To 8 '0 to 7 described in der note in interface file.
                sb.AppendLine(String.Format("Class W Cycle/Stress Pair #{0} = {1} / {2}", x, ClassWCycles(x), ClassWStresses(x)))
            Next

            sb.AppendLine("Elastic Modulus Correction = " & ElasticModulusCorrection)
            sb.AppendLine("Item 106 = " & Item106)
            sb.AppendLine("UTS Ambient = " & UTSAmbient)
            sb.AppendLine("Allowable Sy/St Value = " & AllowableSyStValue)
            For x = 1 To 9
                sb.AppendLine("SY Value #" & x & " = " & SyValues(x))
            Next
            For x = 1 To 9
                sb.AppendLine("UTS Value #" & x & " = " & UTSValues(x))
            Next

            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One SIF and tee record. Every field is a Double, including Type and the two notes values, as
    ''' they are parsed straight from tokens.
    ''' </summary>
    Friend Class CNFIntersection
        Friend Property Node As Double
        Friend Property Type As Double
        Friend Property InPlaneSIF As Double
        Friend Property OutPlaneSIF As Double
        Friend Property Weld As Double
        Friend Property Fillet As Double
        Friend Property PadThickness As Double
        Friend Property FittingOutsideRadius As Double
        Friend Property CrotchRadius As Double
        Friend Property WeldID As Double
        Friend Property B1 As Double
        Friend Property B2 As Double
        Friend Property InPlaneIndex As Double
        Friend Property OutPlaneIndex As Double
        Friend Property TorsionSIF As Double
        Friend Property AxialSIF As Double
        Friend Property PressureSIF As Double
        Friend Property PressureIndex As Double
        Friend Property Notes1 As Double
        Friend Property Notes2 As Double
        Friend Property AxialIndex As Double
        Friend Property TorsionIndex As Double

        ''' <summary>
        ''' Type is printed as the raw number, without the helper lookup the other record types use.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Node = " & Node)
            sb.AppendLine("Type = " & Type)
            sb.AppendLine("In-Plane SIF = " & InPlaneSIF)
            sb.AppendLine("Out-Plane SIF = " & OutPlaneSIF)
            sb.AppendLine("Circumferential Weld Mismatch = " & Weld)
            sb.AppendLine("Fillet Leg Length = " & Fillet)
            sb.AppendLine("Pad Thickness = " & PadThickness)
            sb.AppendLine("Fitting Outside Radius = " & FittingOutsideRadius)
            sb.AppendLine("Crotch Radius = " & CrotchRadius)
            sb.AppendLine("Weld ID = " & WeldID)
            sb.AppendLine("B1 = " & B1)
            sb.AppendLine("B2 = " & B2)
            sb.AppendLine("In-Plane Index = " & InPlaneIndex)
            sb.AppendLine("Out-Plane Index = " & OutPlaneIndex)
            sb.AppendLine("Torsion SIF = " & TorsionSIF)
            sb.AppendLine("Axial SIF = " & AxialSIF)
            sb.AppendLine("Pressure SIF = " & PressureSIF)
            sb.AppendLine("Pressure Index = " & PressureIndex)
            sb.AppendLine("Notes #1 = " & Notes1)
            sb.AppendLine("Notes #2 = " & Notes2)
            sb.AppendLine("Axial Index = " & AxialIndex)
            sb.AppendLine("Torsion Index = " & TorsionIndex)

            Return sb.ToString
        End Function


    End Class

    ''' <summary>
    ''' One reducer record with second diameter and thickness, an angle and two radii.
    ''' </summary>
    Friend Class CNFReducer
        Friend Property SecondDiameter As Double
        Friend Property SecondThickness As Double
        Friend Property AlphaAngle As Double
        Friend Property R1 As Double
        Friend Property R2 As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Second Diameter = " & SecondDiameter)
            sb.AppendLine("Second Thickness = " & SecondThickness)
            sb.AppendLine("Alpha Angle = " & AlphaAngle)
            sb.AppendLine("R1 = " & R1)
            sb.AppendLine("R2 = " & R2)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One flange record whose Method decides which fields are meaningful: the 24-entry temperature
    ''' and pressure tables for Method 0, otherwise BoltArea, SYC and SY 1 to 9. ClassName is set in
    ''' both cases.
    ''' </summary>
    Friend Class CNFFlange

        Friend Property FromTo As Double
        Friend Property Method As Double
        Friend Property Diameter As Double
        Friend Property BoltArea As Double
        Friend Property SYC As Double
        Friend Property SY As Double()
        Friend Property ClassName As String

        Friend Property Temperatures As Double()
        Friend Property Pressures As Double()

        ''' <summary>
        ''' SY gets slots 0 to 9 and the tables get slots 0 to 24; the loader and ToString use 1 to
        ''' 9 and 1 to 24.
        ''' </summary>
        Friend Sub New()
            ReDim SY(9)
            ReDim Temperatures(24)
            ReDim Pressures(24)
        End Sub

        ''' <summary>
        ''' Takes the same Method branch as LoadFlanges, so only the fields loaded for that method
        ''' are printed.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("From/To = " & CaesarHelper.GetFlangeFromToString(CInt(FromTo)))
            sb.AppendLine("Method = " & CaesarHelper.GetFlangeMethodString(CInt(Method)))
            sb.AppendLine("Diameter = " & Diameter)
            If Method = 0 Then

                sb.AppendLine("Class Name = " & ClassName)
                For x = 1 To 24
                    sb.AppendLine("Temperature #" & x & " = " & Temperatures(x))
                Next
                For x = 1 To 24
                    sb.AppendLine("Pressure #" & x & " = " & Pressures(x))
                Next
            Else
                sb.AppendLine("Bolt Area = " & BoltArea)
                sb.AppendLine("SYC = " & SYC)
                For x = 1 To 9
                    sb.AppendLine("SY" & x & " = " & SY(x))
                Next
                sb.AppendLine("Class Name = " & ClassName)
            End If


            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One equipment limit record. InteractionMethod is rounded with CInt and turned into text by a
    ''' helper when printed.
    ''' </summary>
    Friend Class CNFEquipmentLimit

        Friend Property Node As Double
        Friend Property LimitingLoadFX As Double
        Friend Property LimitingLoadFY As Double
        Friend Property LimitingLoadFZ As Double
        Friend Property LimitingLoadMX As Double
        Friend Property LimitingLoadMY As Double
        Friend Property LimitingLoadMZ As Double
        Friend Property ReferenceAxisCosX As Double
        Friend Property ReferenceAxisCosY As Double
        Friend Property ReferenceAxisCosZ As Double
        Friend Property FlangeRating As Double
        Friend Property InteractionMethod As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Node = " & Node)
            sb.AppendLine("Limiting Load Value FX = " & LimitingLoadFX)
            sb.AppendLine("Limiting Load Value FY = " & LimitingLoadFY)
            sb.AppendLine("Limiting Load Value FZ = " & LimitingLoadFZ)
            sb.AppendLine("Limiting Load Value MX = " & LimitingLoadMX)
            sb.AppendLine("Limiting Load Value MY = " & LimitingLoadMY)
            sb.AppendLine("Limiting Load Value MZ = " & LimitingLoadMZ)
            sb.AppendLine("Reference Axis Direction Cosine X = " & ReferenceAxisCosX)
            sb.AppendLine("Reference Axis Direction Cosine Y = " & ReferenceAxisCosY)
            sb.AppendLine("Reference Axis Direction Cosine Z = " & ReferenceAxisCosZ)
            sb.AppendLine("Flange Rating = " & FlangeRating)
            sb.AppendLine("Interaction Method = " & CaesarHelper.GetEquipmentLimitMethodString(CInt(InteractionMethod)))
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' One coordinate entry. Node keeps the parsed Double even though Coords is keyed by its
    ''' rounded Integer value.
    ''' </summary>
    Friend Class Coord
        Friend Property Node As Double
        Friend Property X As Double
        Friend Property Y As Double
        Friend Property Z As Double
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Node = " & Node)
            sb.AppendLine("X = " & X)
            sb.AppendLine("Y = " & Y)
            sb.AppendLine("Z = " & Z)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' Conversion factors and unit labels from the UNITS section; factors come from the first four
    ''' lines as tokens and labels from the following lines as trimmed whole lines.
    ''' </summary>
    Friend Class CNFUnitData
        Friend Property LengthConversion As Double
        Friend Property ForceConversion As Double
        Friend Property MassConversion As Double
        Friend Property MomentInputConversion As Double
        Friend Property MomentOutputConversion As Double
        Friend Property StressConversion As Double
        Friend Property TemperatureConversion As Double
        Friend Property TemperatureOffset As Double
        Friend Property PressureConversion As Double
        Friend Property YoungModulusConversion As Double
        Friend Property PipeDensityConversion As Double
        Friend Property InsulationDensityConversion As Double
        Friend Property FluidDensityConversion As Double
        Friend Property TranslationalStiffnessConversion As Double
        Friend Property UniformLoadConversion As Double
        Friend Property WindLoadConversion As Double
        Friend Property ElevationConversion As Double
        Friend Property CompoundLengthConversion As Double
        Friend Property DiameterConversion As Double
        Friend Property WallThicknessConversion As Double
        Friend Property UnitSystem As String
        Friend Property NominalDiametersAllowed As String
        Friend Property LengthLabel As String
        Friend Property ForceLabel As String
        Friend Property MassLabel As String
        Friend Property MomentInputLabel As String
        Friend Property MomentOutputLabel As String
        Friend Property StressLabel As String
        Friend Property TemperatureLabel As String
        Friend Property TemperatureOffsetLabel As String
        Friend Property PressureLabel As String
        Friend Property YoungModulusLabel As String
        Friend Property PipeDensityLabel As String
        Friend Property InsulationDensityLabel As String
        Friend Property FluidDensityLabel As String
        Friend Property TranslationalStiffnessLabel As String
        Friend Property RotationalStiffnessLabel As String
        Friend Property UniformLoadLabel As String
        Friend Property GravitationalLoadLabel As String
        Friend Property WindLoadLabel As String
        Friend Property ElevationLabel As String
        Friend Property CompoundLengthLabel As String
        Friend Property DiameterLabel As String
        Friend Property WallThicknessLabel As String
        ''' <summary>
        ''' Prints every factor and label; LengthConversion appears after PressureConversion, not
        ''' first as in the loader, so output order differs from file order.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.AppendLine("ForceConversion = " & ForceConversion)
            sb.AppendLine("MassConversion = " & MassConversion)
            sb.AppendLine("MomentInputConversion = " & MomentInputConversion)
            sb.AppendLine("MomentOutputConversion = " & MomentOutputConversion)
            sb.AppendLine("StressConversion = " & StressConversion)
            sb.AppendLine("TemperatureConversion = " & TemperatureConversion)
            sb.AppendLine("TemperatureOffset = " & TemperatureOffset)
            sb.AppendLine("PressureConversion = " & PressureConversion)
            sb.AppendLine("LengthConversion = " & LengthConversion)
            sb.AppendLine("YoungModulusConversion = " & YoungModulusConversion)
            sb.AppendLine("PipeDensityConversion = " & PipeDensityConversion)
            sb.AppendLine("InsulationDensityConversion = " & InsulationDensityConversion)
            sb.AppendLine("FluidDensityConversion = " & FluidDensityConversion)
            sb.AppendLine("TranslationalStiffnessConversion = " & TranslationalStiffnessConversion)
            sb.AppendLine("UniformLoadConversion = " & UniformLoadConversion)
            sb.AppendLine("WindLoadConversion = " & WindLoadConversion)
            sb.AppendLine("ElevationConversion = " & ElevationConversion)
            sb.AppendLine("CompoundLengthConversion = " & CompoundLengthConversion)
            sb.AppendLine("DiameterConversion = " & DiameterConversion)
            sb.AppendLine("WallThicknessConversion = " & WallThicknessConversion)
            sb.AppendLine("UnitSystem = " & UnitSystem)
            sb.AppendLine("NominalDiametersAllowed = " & NominalDiametersAllowed)
            sb.AppendLine("LengthLabel = " & LengthLabel)
            sb.AppendLine("ForceLabel = " & ForceLabel)
            sb.AppendLine("MassLabel = " & MassLabel)
            sb.AppendLine("MomentInputLabel = " & MomentInputLabel)
            sb.AppendLine("MomentOutputLabel = " & MomentOutputLabel)
            sb.AppendLine("StressLabel = " & StressLabel)
            sb.AppendLine("TemperatureLabel = " & TemperatureLabel)
            sb.AppendLine("TemperatureOffsetLabel = " & TemperatureOffsetLabel)
            sb.AppendLine("PressureLabel = " & PressureLabel)
            sb.AppendLine("YoungModulusLabel = " & YoungModulusLabel)
            sb.AppendLine("PipeDensityLabel = " & PipeDensityLabel)
            sb.AppendLine("InsulationDensityLabel = " & InsulationDensityLabel)
            sb.AppendLine("FluidDensityLabel = " & FluidDensityLabel)
            sb.AppendLine("TranslationalStiffnessLabel = " & TranslationalStiffnessLabel)
            sb.AppendLine("RotationalStiffnessLabel = " & RotationalStiffnessLabel)
            sb.AppendLine("UniformLoadLabel = " & UniformLoadLabel)
            sb.AppendLine("GravitationalLoadLabel = " & GravitationalLoadLabel)
            sb.AppendLine("WindLoadLabel = " & WindLoadLabel)
            sb.AppendLine("ElevationLabel = " & ElevationLabel)
            sb.AppendLine("CompoundLengthLabel = " & CompoundLengthLabel)
            sb.AppendLine("DiameterLabel = " & DiameterLabel)
            sb.AppendLine("WallThicknessLabel = " & WallThicknessLabel)
            Return sb.ToString
        End Function

    End Class

#End Region
End Class
