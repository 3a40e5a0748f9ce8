' Reads piping component text files into one list of PCFObject items, then reshapes that list in
' place for 2D drawing. While reading, unindented keyword lines close the component being built
' and start a new one, and indented lines go into the current component as points or properties.
' UNITS- header lines set the shared BoreUnits, CoordUnits and WeightUnits, which
' FinalizePFCProperties then applies to every object. Later passes split fittings into pipe
' segments, chain pipes together between junction centres, compute lengths, project 3D points to
' 2D, and fit and scale them. Passes that read pointCartesian, such as BoundsCalculate2D,
' Make2DPipeLengths, RemoveNothingPipes and the collinearity checks in MakeCombinedPipes, need
' MakeCartesianPoints to have run first.
Imports System.Text.RegularExpressions


''' <summary>
''' The list holds the components in drawing order. The properties below hold the file units, the
''' piping specs, the bounds, and the results of the scaling and filtering passes that callers read
''' back.
''' </summary>
Class PCFObjects
    Inherits List(Of PCFObject)
    'handles a collection of the Graphics
    Property FileType As TransferPipeLayout_Form.FormUsageEnum
    ''' <summary>
    ''' When True, MakeCenterPointList leaves out objects whose original keyword is BEND. Their
    ''' centres then do not count as junctions, so MakeCombinedPipes can chain pipes straight
    ''' through them.
    ''' </summary>
    Property ImportBendsAsPipes As Boolean = False
    ''' <summary>
    ''' Keyed by the PIPING-SPEC value of pipe objects. Each entry's SizingDict collects the nominal
    ''' diameters of the first point of the pipes in that spec. Only the file-reading constructor
    ''' creates it; the other constructor leaves it Nothing.
    ''' </summary>
    Property PipingSpecs As Dictionary(Of String, PCFPipingSpec)
    ''' <summary>
    ''' BoundsCalculate3DPoints fills all six bounds from the raw coordinates. BoundsCalculate2D
    ''' fills the X and Y ones from pointCartesian before any shifting or scaling, so afterwards
    ''' they describe the unscaled drawing.
    ''' </summary>
    Property MaxX As Single
    Property MaxY As Single
    Property MaxZ As Single
    Property MinX As Single
    Property MinY As Single
    Property MinZ As Single


    ''' <summary>
    ''' Both input and output of BoundsCalculate2D. 0 means scale 1, -1 means automatic, and any
    ''' other value is a percentage. Afterwards it holds the scale actually used, times 100.
    ''' </summary>
    Property CalcScaleNumber As Single
    ''' <summary>
    ''' Thresholds for RemoveShortPipes; a pipe strictly below either one is removed.
    ''' </summary>
    Property CalcSmallestPipeLengthOverride As Single
    Property CalcSmallestPipeDiameterOverride As Single
    ''' <summary>
    ''' Largest pixel coordinates left after BoundsCalculate2D has scaled the points and added its
    ''' margin.
    ''' </summary>
    Property CalcMaxX As Single
    Property CalcMaxY As Single
    ''' <summary>
    ''' Shortest and longest pipe PropLength found by BoundsCalculate2D; the shortest is raised to
    ''' its 1% floor and is -1 when there are no pipes.
    ''' </summary>
    Property CalcPipeLengthMin As Single
    Property CalcPipeLengthMax As Single
    ''' <summary>
    ''' Number of pipes the last RemoveShortPipes call took out of the list.
    ''' </summary>
    Property CalcIgnoredPipeCount As Integer
    ''' <summary>
    ''' In Make3DPipeLengths, pipes with an empty PCFOriginalType get length 0, and so are flagged
    ''' zero-length, instead of having a measured distance.
    ''' </summary>
    Property IgnoreFittingLengths As Boolean

    ''' <summary>
    ''' Set from UNITS- header lines through TranslateUnits. They are not reset between files, so
    ''' the last value read across all files is the one FinalizePFCProperties applies.
    ''' </summary>
    Property BoreUnits As String
    Property CoordUnits As String
    Property WeightUnits As String

    Dim CurrentAppNumber As Integer = 1

    ''' <summary>
    ''' Creates an empty collection. PipingSpecs is not created here, so only the file-reading
    ''' constructor can fill it.
    ''' </summary>
    Public Sub New(ByVal Importtype As TransferPipeLayout_Form.FormUsageEnum)
        FileType = Importtype
        CurrentAppNumber = GetAppNumber("")
    End Sub

    ''' <summary>
    ''' Parses every file into the same list, then runs FinalizePFCProperties once over all of it.
    ''' Empty file names are skipped.
    ''' </summary>
    Public Sub New(ByVal Importtype As TransferPipeLayout_Form.FormUsageEnum, files As List(Of String))
        CurrentAppNumber = GetAppNumber("")

        FileType = Importtype
        Dim PCFObj As PCFObject
        Dim LineCounter As Integer
        Me.Clear()
        PipingSpecs = New Dictionary(Of String, PCFPipingSpec)

        For Each fname As String In files
            If fname = "" Then Continue For
            ' Splitting on line feed alone leaves a carriage return on each line of a CRLF file;
            ' the TrimEnd below strips it.
            Dim AllR As String = My.Computer.FileSystem.ReadAllText(fname)
            Dim Lines As String() = AllR.Split(vbLf)
            ' A fresh untyped object collects any indented lines that come before the file's first
            ' keyword. The first keyword adds it to the list, so each file usually contributes a
            ' leading None object.
            PCFObj = New PCFObject(PCFObjectTypeEnum.None)
            ' Counts PIPE objects rather than text lines. Pipe n gets from-node n and to-node n+1,
            ' and the count restarts at 1 for every file, so node numbers repeat across files.
            LineCounter = 1

            'read the lines to populate the list.  PCFObject knows how to build itself from the properties.
            For Each line As String In Lines
                ' Only trailing white space is removed, because the leading four spaces are what
                ' mark a property line.
                line = line.TrimEnd()
                line = line.Replace(Convert.ToChar(10), "")
                ' Four leading spaces mark a property of the current component. Every other line
                ' is a component keyword, a units header or a blank line.
                If line.StartsWith("    ") Then 'property line
                    If line.Trim.StartsWith("END-POINT") Or line.Trim.StartsWith("CENTRE-POINT") Or line.Trim.StartsWith("BRANCH1-POINT") Then
                        PCFObj.PointAdd(line)
                        If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                            ' Labels each new pipe point "<from node>-<point count>". For example,
                            ' the second END-POINT of the third pipe gets "3-2". SetDisplayInfo
                            ' later merges these labels when pipes are joined.
                            PCFObj.PCFPoints(PCFObj.PCFPoints.Count - 1).DisplayInfo = PCFObj.PCFFromNode & "-" & PCFObj.PCFPoints.Count
                        End If
                    Else
                        ' Stores the whole untrimmed line, indentation and keyword included.
                        If line.Trim.StartsWith("DESCRIPTION") Then
                            PCFObj.PCFDescription = line
                        Else
                            ' CO-ORDS is used only by message rounds; for any other type the line
                            ' is dropped and not kept as a property.
                            If line.Trim.StartsWith("CO-ORDS") Then
                                If PCFObj.PCFObjectType = PCFObjectTypeEnum.MessageRound Then
                                    PCFObj.MessageRoundCoordinateAdd(line)
                                End If
                            Else
                                If line.Trim.StartsWith("TEXT") Then
                                    If PCFObj.PCFObjectType = PCFObjectTypeEnum.MessageRound Then
                                        ' Column 9 is just past "    TEXT ", so the rest of the
                                        ' line becomes the message text.
                                        PCFObj.PropMessageRoundText = line.Substring(9)
                                    ElseIf PCFObj.PCFObjectType = PCFObjectTypeEnum.Bend Or PCFObj.PCFObjectType = PCFObjectTypeEnum.Elbow Then
                                        ' A radius taken from text is used only while none is set,
                                        ' so an earlier BEND-RADIUS line takes priority. A later
                                        ' BEND-RADIUS line still overwrites it.
                                        If PCFObj.PropBendRadius = 0 Then 'there's a Radius property available
                                            ' The pattern needs "RADIUS = ", one character, a
                                            ' space, and a parenthesised decimal followed by more
                                            ' text, as in "RADIUS = R (152.4 mm)".
                                            Dim Matches As MatchCollection = Regex.Matches(line.Substring(9), "RADIUS\s=\s.\s\(\d+\.\d+\s.*\)")
                                            If Matches.Count > 0 Then
                                                ' Splitting on the parentheses makes element 1 the
                                                ' text inside them, and Val reads its leading
                                                ' number. For "RADIUS = R (152.4 mm)", element 1 is
                                                ' "152.4 mm" and the radius becomes 152.4.
                                                Dim Result As String() = Regex.Split(Matches(0).ToString, "[\(\)]")
                                                Dim Dia As Single = Val(Result(1))
                                                PCFObj.PropBendRadius = Dia
                                            End If
                                        End If
                                    End If
                                Else
                                    If line.Trim.StartsWith("ANGLE") Or line.Trim.StartsWith("BEND-ANGLE") Then
                                        If PCFObj.PCFObjectType = PCFObjectTypeEnum.Bend Or PCFObj.PCFObjectType = PCFObjectTypeEnum.Elbow Then
                                            If line.Trim.StartsWith("BEND-ANGLE") Then
                                                ' Column 15 is just past "    BEND-ANGLE ", and that
                                                ' value is taken as it stands.
                                                PCFObj.PropBendAngle = Val(line.Substring(15).Trim)
                                            Else
                                                If line.Trim.StartsWith("ANGLE") Then
                                                    ' Column 10 is just past "    ANGLE ". This value is
                                                    ' divided by 100, so "ANGLE 9000" gives 90.
                                                    PCFObj.PropBendAngle = Val(line.Substring(10).Trim) / 100
                                                End If
                                            End If
                                        End If
                                    Else
                                        If line.Trim.StartsWith("BEND-RADIUS") Then
                                            If PCFObj.PCFObjectType = PCFObjectTypeEnum.Bend Or PCFObj.PCFObjectType = PCFObjectTypeEnum.Elbow Then
                                                ' Column 16 is just past "    BEND-RADIUS ".
                                                PCFObj.PropBendRadius = Val(line.Substring(16).Trim)
                                            End If
                                        Else
                                            ' SKEY lines are kept as properties for every type.
                                            ' For valves, the first two characters of the value,
                                            ' read from column 9 just past "    SKEY ", pick a
                                            ' more specific type or a valve subtype.
                                            If line.Trim.StartsWith("SKEY") Then
                                                PCFObj.PropertiesAdd(line.Trim)
                                                If PCFObj.PCFObjectType = PCFObjectTypeEnum.Valve Then
                                                    ' Once a code has turned the object into a relief,
                                                    ' check or PRV type, the type is no longer Valve, so
                                                    ' any later SKEY line on the same component is not
                                                    ' examined.
                                                    Select Case line.Substring(9).Trim.Substring(0, 2)
                                                        Case "AR", "VR" 'relief valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.ReliefValve
                                                        Case "VC", "CK" 'check valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.CheckValve
                                                        Case "AX", "VX" 'pressure reducing valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.ControlValvePRV
                                                        Case "VB" 'ball valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.Valve
                                                            PCFObj.PropValveSubtype = PCFValveSubTypeEnum.Ball
                                                        Case "VY" 'butterfly valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.Valve
                                                            PCFObj.PropValveSubtype = PCFValveSubTypeEnum.Butterfly
                                                        Case "VG" 'globe valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.Valve
                                                            PCFObj.PropValveSubtype = PCFValveSubTypeEnum.Globe
                                                        Case "VP" 'plug valve
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.Valve
                                                            PCFObj.PropValveSubtype = PCFValveSubTypeEnum.Plug
                                                        Case Else
                                                            PCFObj.PCFObjectType = PCFObjectTypeEnum.Valve
                                                            PCFObj.PropValveSubtype = PCFValveSubTypeEnum.User
                                                    End Select
                                                End If
                                            Else
                                                If line.Trim.StartsWith("PIPING-SPEC") Then
                                                    PCFObj.PropertiesAdd(line.Trim)
                                                    ' For non-pipe objects the spec is kept only as a
                                                    ' property, and the remaining processing of the line
                                                    ' is skipped.
                                                    If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                                                        Dim gname As String
                                                        ' The value starts at column 16, just past "
                                                        ' PIPING-SPEC ". A line of 17 characters or fewer is
                                                        ' treated as UNSPECIFIED, for example a bare "
                                                        ' PIPING-SPEC" of 15 characters.
                                                        If line.Length < 16 + 2 Then
                                                            gname = "UNSPECIFIED"
                                                        Else
                                                            gname = line.Substring(16).Trim
                                                        End If

                                                        PCFObj.PropPipingSpecification = gname
                                                        If Not PipingSpecs.Keys.Contains(gname) Then
                                                            PipingSpecs.Add(gname, New PCFPipingSpec(gname))
                                                            ' DiameterUnits takes BoreUnits as it is when the
                                                            ' spec is first seen. A UNITS-BORE header must
                                                            ' therefore come before the first pipe of that spec
                                                            ' for the spec to carry units.
                                                            PipingSpecs(gname).DiameterUnits = BoreUnits
                                                        End If
                                                        ' Reads the nominal diameter of the pipe's first
                                                        ' point, so at least one END-POINT line must come
                                                        ' before PIPING-SPEC within the component.
                                                        If Not PipingSpecs(gname).SizingDict.Keys.Contains(PCFObj.PCFPoints(0).NominalDiameter) Then
                                                            ' Each newly seen size starts as a pair of -1 values
                                                            ' made through CommonNumbers.CSingle.
                                                            PipingSpecs(gname).SizingDict.Add(PCFObj.PCFPoints(0).NominalDiameter, Tuple.Create(CommonNumbers.CSingle(CStr(-1), False, False), CommonNumbers.CSingle(CStr(-1), False, False)))
                                                        End If

                                                    Else
                                                        Continue For
                                                    End If
                                                Else
                                                    PCFObj.PropertiesAdd(line.Trim)
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If

                Else
                    ' PIPE and BEND must match the whole line, while the other keywords match by
                    ' prefix. Each keyword first appends the object being built, then starts a
                    ' fresh one.
                    If line = "PIPE" Then 'graphic object line
                        Me.Add(PCFObj)
                        PCFObj = New PCFObject(PCFObjectTypeEnum.Pipe)
                        PCFObj.PCFOriginalType = line.Trim
                        ' The first pipe of a file gets nodes 1 to 2, the second gets 2 to 3, and
                        ' so on.
                        PCFObj.PCFFromNode = LineCounter
                        PCFObj.PCFToNode = LineCounter + 1
                        LineCounter = LineCounter + 1
                    Else
                        If line = "BEND" Then
                            Me.Add(PCFObj)
                            PCFObj = New PCFObject(PCFObjectTypeEnum.Bend)
                            PCFObj.PCFOriginalType = line.Trim
                        Else
                            If line.StartsWith("VALVE") Then
                                Me.Add(PCFObj)
                                PCFObj = New PCFObject(PCFObjectTypeEnum.Valve)
                                PCFObj.PCFOriginalType = line.Trim
                            Else
                                ' TEE and OLET both become Tee objects.
                                If line.StartsWith("TEE") Or line.StartsWith("OLET") Then
                                    Me.Add(PCFObj)
                                    PCFObj = New PCFObject(PCFObjectTypeEnum.Tee)
                                    PCFObj.PCFOriginalType = line.Trim
                                Else
                                    If line.StartsWith("ELBOW") Then
                                        Me.Add(PCFObj)
                                        PCFObj = New PCFObject(PCFObjectTypeEnum.Elbow)
                                        PCFObj.PCFOriginalType = line.Trim
                                    Else
                                        If line.StartsWith("REDUCER") Then
                                            Me.Add(PCFObj)
                                            PCFObj = New PCFObject(PCFObjectTypeEnum.Reducer)
                                            PCFObj.PCFOriginalType = line.Trim
                                        Else
                                            ' MISC, INST and CROSS all become Branch objects.
                                            If line.StartsWith("MISC") Or line.StartsWith("INST") Or line.StartsWith("CROSS") Then
                                                Me.Add(PCFObj)
                                                PCFObj = New PCFObject(PCFObjectTypeEnum.Branch)
                                                PCFObj.PCFOriginalType = line.Trim
                                            Else
                                                ' The keyword line, code included, is kept in
                                                ' PCFOriginalType. FinalizePFCProperties matches its
                                                ' second word against each object's item code.
                                                If line.StartsWith("ITEM-CODE") Then
                                                    Me.Add(PCFObj)
                                                    PCFObj = New PCFObject(PCFObjectTypeEnum.ItemCode)
                                                    PCFObj.PCFOriginalType = line.Trim
                                                Else
                                                    ' Header lines take their second space-separated
                                                    ' word as the unit, so "UNITS-BORE INCH" gives
                                                    ' "inches". A header does not close the current
                                                    ' object, so indented lines after it still go to the
                                                    ' preceding component.
                                                    If line.StartsWith("UNITS-BORE") Then
                                                        BoreUnits = line.Split({" "}, StringSplitOptions.RemoveEmptyEntries)(1).ToString()
                                                        BoreUnits = TranslateUnits(BoreUnits)
                                                    ElseIf line.StartsWith("UNITS-CO-ORDS") Then
                                                        CoordUnits = line.Split({" "}, StringSplitOptions.RemoveEmptyEntries)(1).ToString()
                                                        CoordUnits = TranslateUnits(CoordUnits)
                                                    ElseIf line.StartsWith("UNITS-WEIGHT") Then
                                                        WeightUnits = line.Split({" "}, StringSplitOptions.RemoveEmptyEntries)(1).ToString()
                                                        WeightUnits = TranslateUnits(WeightUnits)
                                                    Else
                                                        ' PCFOriginalType is not set for message rounds
                                                        ' here.
                                                        If line.StartsWith("MESSAGE-ROUND") Then
                                                            Me.Add(PCFObj)
                                                            PCFObj = New PCFObject(PCFObjectTypeEnum.MessageRound)
                                                        Else
                                                            ' Any other unindented line, a blank line included,
                                                            ' closes the current object and starts an untyped
                                                            ' one. Blank lines between components therefore
                                                            ' leave None objects in the list.
                                                            Me.Add(PCFObj)
                                                            PCFObj = New PCFObject(PCFObjectTypeEnum.None)
                                                            PCFObj.PCFOriginalType = line.Trim
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' At the end of a file, the last object is added unless it is an untyped object with
            ' no points. A trailing blank line therefore adds nothing.
            If PCFObj.PCFObjectType <> PCFObjectTypeEnum.None OrElse PCFObj.PCFPoints.Count > 0 Then Me.Add(PCFObj)
        Next

        ' Runs once after all files are read, using the units as last set by any of them.
        FinalizePFCProperties()


    End Sub

    ''' <summary>
    ''' Maps a unit token from a header line to display text by exact, case-sensitive match. "in."
    ''' and "INCH" both give "inches", while "inch" or any unlisted token gives "".
    ''' </summary>
    Shared Function TranslateUnits(ByVal stringIn As Object) As String
        Select Case stringIn
            Case "in." : Return "inches"
            Case "ft." : Return "feet"
            Case "lb.", "lbm" : Return "lbm"
            Case "F" : Return "deg. F"
            Case "g's" : Return ""
            Case "in.lb." : Return ""
            Case "ft.lb." : Return ""
            Case "lb./sq.in." : Return ""
            Case "lb./sq.ft." : Return ""
            Case "lb./cu.in." : Return "lbm/in3"
            Case "lb./in." : Return "lbm/in"
            Case "in.lb./deg" : Return ""

            Case "cm." : Return "cm"
            Case "m." : Return "meters"
            Case "C" : Return "deg. C"
            Case "N." : Return "N"
            Case "Kg." : Return "kg"
            Case "N.m." : Return "N-m"
            Case "KPa" : Return "kPa"
            Case "kg./cu.cm." : Return "kg/cm3"
            Case "N.m./deg" : Return ""
            Case "N./cm." : Return ""
            Case "mm." : Return "mm"
            Case "N./sq.mm." : Return ""
            Case "MPa" : Return "MPa"
            Case "N./m." : Return ""
            Case "MM" : Return "mm"
            Case "INCH" : Return "inches"
            Case "KGS" : Return "kg"
            Case "METRE" : Return "meters"
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Each index is the object's position when this is called. Passes that add, remove or reorder
    ''' objects, such as MakeExtraPipes or MakeCombinedPipes, change those positions.
    ''' </summary>
    Friend Sub IndexObjects(usagetype As TransferPipeLayout_Form.FormUsageEnum)
        'used to assign indexes to the PCF objects.  
        'The usagetype argument can be used as a rudimentary way of keeping track of the three files by namespace.
        For index As Integer = 0 To Me.Count - 1
            Me(index).PCFUniqueIndex = index
            Me(index).PCFUsageType = usagetype
        Next
    End Sub

    ''' <summary>
    ''' Scans the raw X, Y and Z of every point. On an empty list, or one with no points, the maxima
    ''' stay Single.MinValue and the minima stay Single.MaxValue.
    ''' </summary>
    Friend Sub BoundsCalculate3DPoints()
        MaxX = Single.MinValue
        MaxY = Single.MinValue
        MaxZ = Single.MinValue
        MinX = Single.MaxValue
        MinY = Single.MaxValue
        MinZ = Single.MaxValue
        Dim PipeMinLength As Single = Single.MaxValue
        For Each PCFObj As PCFObject In Me
            For Each p As PCFPoint In PCFObj.PCFPoints
                If p.X > MaxX Then MaxX = p.X
                If p.Y > MaxY Then MaxY = p.Y
                If p.Z > MaxZ Then MaxZ = p.Z
                If p.X < MinX Then MinX = p.X
                If p.Y < MinY Then MinY = p.Y
                If p.Z < MinZ Then MinZ = p.Z
            Next
        Next
        Dim XOffset As Single = 64 - MinX
        Dim YOffset As Single = 64 - MinY
        Dim ZOffset As Single = 64 - MinZ
    End Sub

    ''' <summary>
    ''' Fits the projected points for display. It finds their bounds and shifts them so the minimum
    ''' lands at 64. It then picks a scale from the shortest pipe, or from CalcScaleNumber. Finally
    ''' it scales every point and adds another 64. Errors are reported through ShowMessage rather
    ''' than thrown, possibly with some points already moved.
    ''' </summary>
    Friend Sub BoundsCalculate2D()

        Try

            MaxX = Single.MinValue
            MaxY = Single.MinValue
            MinX = Single.MaxValue
            MinY = Single.MaxValue


            ' The Sort locals are reused. SortMaxX and SortMaxY track the largest pixel
            ' coordinates, SortMinX the shortest pipe length, and SortMinY the longest.
            Dim SortMaxX As Single = Single.MinValue
            Dim SortMaxY As Single = Single.MinValue
            Dim SortMinX As Single = Single.MaxValue
            Dim SortMinY As Single = Single.MinValue

            For Each PCFObj As PCFObject In Me
                For Each p As PCFPoint In PCFObj.PCFPoints
                    If p.pointCartesian.X > MaxX Then MaxX = p.pointCartesian.X
                    If p.pointCartesian.Y > MaxY Then MaxY = p.pointCartesian.Y
                    If p.pointCartesian.X < MinX Then MinX = p.pointCartesian.X
                    If p.pointCartesian.Y < MinY Then MinY = p.pointCartesian.Y
                Next
            Next

            ' Moves the smallest X and Y to 64. For example, MinX = -200 gives an offset of 264,
            ' and that point lands at 64.
            Dim XOffset As Single = 64 - MinX
            Dim YOffset As Single = 64 - MinY

            For Each PCFObj As PCFObject In Me
                For Each p As PCFPoint In PCFObj.PCFPoints
                    ' CInt rounds each coordinate to a whole number, half to even, before the
                    ' scaling step.
                    p.pointCartesian = New Point(CInt(p.pointCartesian.X + XOffset), CInt(p.pointCartesian.Y + YOffset))
                    If p.pointCartesian.X > SortMaxX Then SortMaxX = p.pointCartesian.X
                    If p.pointCartesian.Y > SortMaxY Then SortMaxY = p.pointCartesian.Y
                Next
            Next

            Dim D As Single
            For Each PCFObj As PCFObject In Me
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    If PCFObj.PCFPoints.Count > 1 Then
                        ' PropLength is whatever the last length pass stored (2D, 3D or combined).
                        ' That pass decides the units of the comparisons below.
                        D = PCFObj.PropLength
                        If D < SortMinX Then SortMinX = D
                        If D > SortMinY Then SortMinY = D
                    End If
                End If
            Next
            ' The shortest length is raised to at least 1% of the X span; a span of 5000 gives a
            ' floor of 50. If both are 0, 1% of the Y span is used instead. With no pipes,
            ' SortMinX stays Single.MaxValue.
            If SortMinX < (MaxX - MinX) * 0.01 Then SortMinX = (MaxX - MinX) * 0.01
            If SortMinX = 0 Then SortMinX = (MaxY - MinY) * 0.01
            Dim XScale As Single
            If CalcScaleNumber = 0 Then
                XScale = 1
            Else
                If CalcScaleNumber = -1 Then
                    ' Automatic scale makes the shortest pipe about 40 pixels long. For a shortest
                    ' length of 50 the scale is 0.8, and 3.2 when the list holds fewer than 20
                    ' objects. Untyped placeholder objects count toward that 20.
                    XScale = 40 / SortMinX
                    If Me.Count < 20 Then XScale = XScale * 4 'increase scale for populations of less than 20 objects
                Else
                    ' A percentage, so 250 gives a scale of 2.5.
                    XScale = CalcScaleNumber / 100
                End If
            End If
            SortMaxX = Single.MinValue
            SortMaxY = Single.MinValue
            For Each PCFObj As PCFObject In Me
                For Each p As PCFPoint In PCFObj.PCFPoints
                    ' The earlier 64-pixel shift is scaled too, so the minimum ends at 64 × scale
                    ' + 64. With scale 0.5 that is 96.
                    p.pointCartesian = New Point(CInt(p.pointCartesian.X * XScale + 64),
                                                 CInt(p.pointCartesian.Y * XScale + 64))
                    If p.pointCartesian.X > SortMaxX Then SortMaxX = p.pointCartesian.X
                    If p.pointCartesian.Y > SortMaxY Then SortMaxY = p.pointCartesian.Y
                Next
            Next
            ' Stores the scale actually used, such as 80 for an automatic 0.8, so a later call
            ' with this value reproduces it rather than recomputing.
            CalcScaleNumber = XScale * 100
            CalcMaxX = SortMaxX
            CalcMaxY = SortMaxY
            ' Still Single.MaxValue only when no pipe with two or more points was found.
            If SortMinX = Single.MaxValue Then
                CalcPipeLengthMin = -1
            Else
                CalcPipeLengthMin = SortMinX
            End If

            CalcPipeLengthMax = SortMinY

        Catch ex As Exception
            Dim Dummy As Object
            ShowMessage(ex, Dummy, "")
        End Try

    End Sub
    ''' <summary>
    ''' Only pipes with at least two points are checked. A pipe that is both too short and too thin
    ''' is listed once, so CalcIgnoredPipeCount counts it once.
    ''' </summary>
    Friend Sub RemoveShortPipes()
        'removes any pipes shorter or thinner than the given overrides
        Dim SortMinX As Single = Single.MaxValue
        Dim SortMaxX As Single = Single.MinValue
        Dim SortMinY As Single = Single.MaxValue
        Dim SortMaxY As Single = Single.MinValue
        Dim Length As Single
        Dim PipeDia As Single

        ' Removal is deferred to a second loop, because changing a List during For Each over it
        ' throws an InvalidOperationException.
        Dim MarkedForRemoval As New List(Of PCFObject)
        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                If PCFObj.PCFPoints.Count > 1 Then
                    Length = PCFObj.PropLength
                    ' The comparison is strict, so a zero override removes only pipes of negative
                    ' length.
                    If Length < CalcSmallestPipeLengthOverride Then 'nothing pipes
                        MarkedForRemoval.Add(PCFObj)
                    Else
                        If Length < SortMinX Then SortMinX = Length
                    End If
                    If Length > SortMaxX Then SortMaxX = Length

                    PipeDia = PCFObj.PropDiameter
                    If PipeDia < CalcSmallestPipeDiameterOverride Then 'nothing pipes
                        If Not MarkedForRemoval.Contains(PCFObj) Then MarkedForRemoval.Add(PCFObj)
                    Else
                        If PipeDia < SortMinY Then SortMinY = PipeDia
                    End If
                    If PipeDia > SortMaxY Then SortMaxY = PipeDia
                End If
            End If
        Next

        ' Records how many pipes this call removed.
        CalcIgnoredPipeCount = MarkedForRemoval.Count
        For Each obj As PCFObject In MarkedForRemoval
            Me.Remove(obj)
        Next
    End Sub

    Friend Shared Function Distance(p1 As PointF, p2 As PointF) As Single
        Try
            Dim D As Double = (p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y)

            Return CSng(Math.Sqrt(D))
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Friend Shared Function Distance3D(p1 As PCFPoint, p2 As PCFPoint) As Single
        Try
            Dim D As Double = (p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z)

            Return CSng(Math.Sqrt(D))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The halves are rounded by CInt, half to even, so (0,0) and (5,5) give (2,2).
    ''' </summary>
    Friend Shared Function MidPoint(p1 As Point, p2 As Point) As Point
        'returns the midpoint between two given points
        MidPoint = New Point(CInt((p1.X + p2.X) / 2), CInt((p1.Y + p2.Y) / 2))
    End Function

    ''' <summary>
    ''' For each object except ITEM-CODE entries, this applies the shared length, diameter and
    ''' elevation units, looks up the material name, and attaches any message-round text placed at
    ''' the object's centre. Errors are swallowed per object, so a failure skips that object's
    ''' remaining steps but not the other objects.
    ''' </summary>
    Friend Sub FinalizePFCProperties()

        'discover the material name and message text for each of the objects
        Dim ItemCode As String = ""
        Dim ItemName As String = ""
        Dim PointLocation As PCFPoint
        Dim PointsAndText As String

        ' Built once before the loop. It maps coordinate text to message text.
        Dim RoundMessageList As SortedDictionary(Of String, String) = MakeMessageRoundList()

        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType = PCFObjectTypeEnum.ItemCode Then Continue For
            Try
                PCFObj.PropLengthUnits = CoordUnits
                PCFObj.FindPropertyDiameter(BoreUnits)
                PCFObj.FindPropertyElevation(CoordUnits)

                ' ItemName is cleared for every object, so an object with no matching ITEM-CODE
                ' gets an empty material name rather than the previous object's.
                ItemCode = PCFObj.FindItemCode() 'get the itemcode for this pipe...
                ItemName = ""

                ' Scans the whole list for every object, so the cost grows with the square of the
                ' object count. When several ITEM-CODE entries share a code, the last one wins.
                For Each pc As PCFObject In Me 'find the corresponding ITEM-CODE property
                    If pc.PCFObjectType = PCFObjectTypeEnum.ItemCode Then
                        If pc.PCFOriginalType.Split({" "}, StringSplitOptions.RemoveEmptyEntries)(1) = ItemCode Then
                            ItemName = pc.GetMaterialName() 'get the name of the associated material
                        End If
                    End If
                Next
                PCFObj.SetPropertyMaterial(ItemName)

                PointLocation = PCFObj.PCFPointCenter()
                ' The key is "X Y Z" in default number formatting. It finds text only when
                ' PropMessageRoundCoordinate holds exactly the same characters.
                PointsAndText = PointLocation.X & " " & PointLocation.Y & " " & PointLocation.Z
                ' Passing a property ByRef copies the result back afterwards, so a miss writes
                ' Nothing into it. The comparison then replaces that with "".
                If RoundMessageList.TryGetValue(PointsAndText, PCFObj.PropMessageRoundText) = False Then PCFObj.PropMessageRoundText = ""
            Catch ex As Exception
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Builds the junction set for the pipe-joining passes. Every object except None and Pipe
    ''' contributes its centre point. Centres that are Nothing or named "EMPTY" are skipped. When
    ''' objects share a centre, the first object wins. The SortedDictionary decides equality through
    ''' PCFPoint's own comparison.
    ''' </summary>
    Private Function MakeCenterPointList() As SortedDictionary(Of PCFPoint, PCFObject)
        'makes a list of the center points and their parent object.
        Dim CenterPointList As New SortedDictionary(Of PCFPoint, PCFObject)
        Dim P As PCFPoint
        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType <> PCFObjectTypeEnum.None And PCFObj.PCFObjectType <> PCFObjectTypeEnum.Pipe Then
                ' Bend centres left out here stop counting as junctions, so chains can run through
                ' them.
                If PCFObj.PCFOriginalType.ToUpper = "BEND" And ImportBendsAsPipes Then Continue For
                P = PCFObj.PCFPointCenter
                If P Is Nothing Then Continue For
                If P.PointName = "EMPTY" Then Continue For
                If CenterPointList.ContainsKey(P) Then Continue For
                CenterPointList.Add(P, PCFObj)
            End If
        Next
        Return CenterPointList
    End Function
    ''' <summary>
    ''' Maps each message round's coordinate text to its message. Rounds without coordinates are
    ''' skipped, and for a repeated coordinate the first round wins.
    ''' </summary>
    Private Function MakeMessageRoundList() As SortedDictionary(Of String, String)
        'makes a list of the centerpoints for the message rounds
        Dim RoundText As String
        Dim RoundMessageList As New SortedDictionary(Of String, String)

        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType = PCFObjectTypeEnum.MessageRound Then
                RoundText = PCFObj.PropMessageRoundCoordinate
                If RoundText = "" Then Continue For
                If RoundMessageList.ContainsKey(RoundText) = True Then Continue For
                RoundMessageList.Add(RoundText, PCFObj.PropMessageRoundText)
            End If
        Next
        Return RoundMessageList
    End Function
    ''' <summary>
    ''' Every non-pipe object, untyped ones included, contributes pipe segments from Split, and each
    ''' segment takes its parent's diameter. The parents stay in the list. The final order is the
    ''' non-pipe objects, then the existing pipes in their original order, then the new segments.
    ''' </summary>
    Friend Sub MakeExtraPipes()
        'creates extra pipes out of the points of the non-pipe objects.
        'The pipes are moved to the end of the collection together with the new pipes.

        Dim AddItems As New List(Of PCFObject)
        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType <> PCFObjectTypeEnum.Pipe And PCFObj.PCFObjectType <> PCFObjectTypeEnum.None Then
                For Each X As PCFObject In Split(PCFObj)
                    ' If copying the diameter fails, the segment is still added, just without it.
                    Try
                        X.PropDiameter = PCFObj.PropDiameter
                        X.PropDiameterUnits = PCFObj.PropDiameterUnits
                    Catch ex As Exception
                    End Try
                    AddItems.Add(X)
                Next
            Else
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.None Then
                    For Each X As PCFObject In Split(PCFObj)
                        Try
                            X.PropDiameter = PCFObj.PropDiameter
                            X.PropDiameterUnits = PCFObj.PropDiameterUnits
                        Catch ex As Exception

                        End Try
                        AddItems.Add(X)
                    Next

                End If
            End If
        Next

        ' Walking backwards keeps earlier indices valid while pipes are removed. Inserting each
        ' one at position 0 keeps the pipes in their original order ahead of the new segments.
        For index As Integer = Me.Count - 1 To 0 Step -1
            If Me(index).PCFObjectType = PCFObjectTypeEnum.Pipe Then
                Dim PCFPipe As PCFObject = Me(index)
                AddItems.Insert(0, PCFPipe)
                Me.Remove(Me(index))
            End If
        Next
        Me.AddRange(AddItems.ToArray) 'put the pipe objects at the end of the list to be drawn last.
    End Sub

    ''' <summary>
    ''' Measures a straight line from a pipe's first point to its last, so any intermediate points
    ''' of a combined pipe are not followed.
    ''' </summary>
    Friend Sub Make3DPipeLengths()
        'calculates the distance between each point in 3D space (ignoring existing PropLength)
        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then 'fix pipe length for orthogonal bends
                ' With IgnoreFittingLengths set, pipes whose PCFOriginalType is empty are given
                ' length 0 instead of a measured one.
                If PCFObj.PCFOriginalType = "" And IgnoreFittingLengths Then
                    PCFObj.PropLength = 0
                Else
                    Dim D As Single = Distance3D(PCFObj.PCFPointStart(), PCFObj.PCFPointEnd())
                    PCFObj.PropLength = D
                    PCFObj.PropLengthUnits = CoordUnits
                End If
                PCFObj.PropLengthUnits = CoordUnits
                ' A zero length marks the pipe as zero-length. This pass never clears the flag.
                If PCFObj.PropLength = 0 Then PCFObj.PropPipeIsZLC = True
            End If
        Next

    End Sub
    ''' <summary>
    ''' Uses the projected pointCartesian, so MakeCartesianPoints must run first. The result is in
    ''' drawing units even though CoordUnits is written as the unit.
    ''' </summary>
    Friend Sub Make2DPipeLengths()
        'calculates the distance between each point in 2D space (ignoring the third coordinate)
        Dim D As Single
        For Each PCFObj As PCFObject In Me
            Try
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then 'fix pipe length for orthogonal bends
                    If PCFObj.PCFPoints.Count > 1 Then
                        ' Measures only from the first point to the last; a single-point pipe gets
                        ' 0.
                        D = Distance(PCFObj.PCFPointStart().pointCartesian, PCFObj.PCFPointEnd().pointCartesian)
                    Else
                        D = 0
                    End If

                    PCFObj.PropLength = D
                    PCFObj.PropLengthUnits = CoordUnits
                End If
            Catch ex As Exception
                ' An error while measuring leaves the pipe with length 0 and no units.
                PCFObj.PropLength = 0
                PCFObj.PropLengthUnits = ""
            End Try
        Next

    End Sub


    ''' <summary>
    ''' Joins pipe pieces into chains and puts each chain back into the list as one pipe. A chain
    ''' grows from its end until the end reaches a junction centre or nothing connects, then grows
    ''' from its start in the same way; the next unused pipe then starts a new chain. Pipes are
    ''' taken out of the list first, so if an exception escapes the outer Try, pipes not yet
    ''' re-added are put back unjoined and the error is shown.
    ''' </summary>
    Friend Sub MakeCombinedPipes()

        'attempts to reformat the PCF objects so they're a better fit for customer model data.  
        'this part of the code is to help paste undesired pipes together to make one pipe.  It won't work right all of the time.
        Dim TempPipeList As List(Of PCFObject)
        Dim Pipecount As Integer
        Dim P As PCFObject
        Dim Debugmsg As String
        Dim centerpointlist As SortedDictionary(Of PCFPoint, PCFObject)
        Dim EndJunction As Boolean
        Dim StartJunction As Boolean
        Dim EndSideDone As Boolean
        Dim O As PCFObject = Nothing
        Dim TempRENVEVIA As String
        ' Holds the chain label. The first pipe gives "(1)"; joining pipe 4 at the end gives
        ' "(1)4)"; joining pipe 2 at the start then gives "(2(1)4)".
        Dim RENVEVIA As String
        Try
            TempPipeList = New List(Of PCFObject)
            Pipecount = 1

            ' Pipes read from a file, which have a non-empty original type, go to the front in
            ' list order. Other pipes go to the back in reverse order. Chains therefore start from
            ' file pipes first.
            For index As Integer = Me.Count - 1 To 0 Step -1

                If Me(index).PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    P = Me(index)
                    Me.RemoveAt(index)

                    If P.PCFOriginalType = "" Then
                        TempPipeList.Add(P)
                    Else
                        TempPipeList.Insert(0, P)
                    End If
                End If

            Next
            If TempPipeList.Count = 0 Then Exit Sub
            Debugmsg = ""
            ' Each pipe's running number goes into PCFAFT for the debug listing and for the chain
            ' label built up in RENVEVIA.
            For Each j As PCFObject In TempPipeList
                j.PCFAFT = Pipecount
                Debugmsg = Debugmsg & Pipecount & " " & j.PCFGetPoints().ToString() & vbNewLine
                Pipecount = Pipecount + 1
            Next

            ' Built after the pipes are taken out, but MakeCenterPointList ignores pipes anyway,
            ' so the junction set is the same.
            centerpointlist = MakeCenterPointList()

            Debugmsg = Debugmsg & "------------------" & vbNewLine
            For Each c As PCFPoint In centerpointlist.Keys
                ' The first letter of each centre's point name is listed with its coordinates.
                Debugmsg = Debugmsg & c.PointName.Substring(0, 1) & "(" & c.X & "," & c.Y & "," & c.Z & ") " & vbNewLine
            Next

            EndJunction = False
            StartJunction = False
            EndSideDone = False
            TempRENVEVIA = ""
            Pipecount = 1
            RENVEVIA = ""

            ' Always true at this point, because an empty list already left the method.
            If TempPipeList.Count > 0 Then 'initialize
                O = TempPipeList(0)
                RENVEVIA = "(" & O.PCFAFT & ")"
                TempPipeList.RemoveAt(0)
                TransferDebug.DebugWriteline("")
                TransferDebug.DebugWriteline("")
                TransferDebug.DebugWriteline("----------------------------------")
                TransferDebug.DebugWriteline(Debugmsg)
                TransferDebug.DebugWriteline("----------------------------------")
                TransferDebug.DebugWriteline("Pipe " & Pipecount)
            End If


            ' One pass of this loop builds one chain. It ends when no unused pipes remain after a
            ' chain is stored.
            Do Until EndJunction
                StartJunction = False
                EndSideDone = False

                ' The inner loop ends only when both flags are set: EndSideDone means the end side
                ' is finished, StartJunction means the start side is.
                Do Until StartJunction And EndSideDone
                    ' First the end of the chain is grown until it reaches a junction or nothing
                    ' connects; then the start is grown the same way.
                    Try
                        ' Once EndSideDone is set, the end side is not tried again and the search
                        ' moves to the start point.
                        If centerpointlist.ContainsKey(O.PCFPointEnd) Or EndSideDone Then
                            'It's a junction, searching for route...
                            TransferDebug.DebugWriteline("  Pipe " & O.PCFAFT & " End Point Falls on a Junction")
                            ' From here on, this chain's end side is not searched again.
                            EndSideDone = True

                            If centerpointlist.ContainsKey(O.PCFPointStart) Or StartJunction Then
                                StartJunction = True
                                TransferDebug.DebugWriteline("  Pipe " & O.PCFAFT & " Start Point Falls on a Junction")
                            Else
                                'find a pipe that connects to the start point
                                For index As Integer = TempPipeList.Count - 1 To 0 Step -1

                                    ' CompareToClose returning 0 means the points count as
                                    ' coincident. The candidate is tried at its start first, then
                                    ' at its end.
                                    If O.PCFPointStart.CompareToClose(TempPipeList(index).PCFPointStart) = 0 Or
                                    O.PCFPointStart().CompareToClose(TempPipeList(index).PCFPointEnd) = 0 Then
                                        ' When the candidate's start meets the chain's start, its
                                        ' far end becomes the new chain start. Its length is added
                                        ' to the chain.
                                        If O.PCFPointStart.CompareToClose(TempPipeList(index).PCFPointStart) = 0 Then
                                            TransferDebug.DebugWriteline("  Pipe " & O.PCFAFT & " Found Pipe " & TempPipeList(index).PCFAFT & " with StartPoint connects at StartPoint")
                                            O.PCFPointStart.DisplayInfo = SetDisplayInfo(O.PCFPointStart.DisplayInfo, TempPipeList(index).PCFPointEnd.DisplayInfo)
                                            'this pipe connects at the start point - insert it at the beginning.
                                            O.PCFPoints.Insert(0, TempPipeList(index).PCFPointEnd)
                                            RENVEVIA = "(" & TempPipeList(index).PCFAFT & RENVEVIA
                                            O.PropLength = O.PropLength + TempPipeList(index).PropLength
                                        Else
                                            O.PCFPointStart.DisplayInfo = SetDisplayInfo(O.PCFPointStart.DisplayInfo, TempPipeList(index).PCFPointStart.DisplayInfo)

                                            ' The candidate's second-to-last point, the chain's
                                            ' second point and the chain's start are tested for
                                            ' lying on one line. If they do, the joint is flagged
                                            ' as a straight-through point. The flag is set before
                                            ' the insert, so it lands on the old start, which
                                            ' becomes point 1.
                                            If DoesPointFallOnLine(TempPipeList(index).PCFPoints(TempPipeList(index).PCFPoints.Count - 2).pointCartesian, O.PCFPoints(1).pointCartesian, O.PCFPointStart().pointCartesian) Then
                                                O.PCFPoints(0).DoNotUseAsSegment = True
                                            End If

                                            O.PCFPoints.Insert(0, TempPipeList(index).PCFPointStart)
                                            RENVEVIA = "(" & TempPipeList(index).PCFAFT & RENVEVIA

                                            TransferDebug.DebugWriteline("  Pipe " & O.PCFAFT & " Found Pipe " & TempPipeList(index).PCFAFT & " with EndPoint connects at StartPoint")
                                            O.PropLength = O.PropLength + TempPipeList(index).PropLength
                                        End If
                                        TransferDebug.DebugWriteline("  Removing Pipe " & TempPipeList(index).PCFAFT)
                                        TempPipeList.RemoveAt(index)
                                        StartJunction = False
                                        Exit For

                                    Else
                                        ' The flag is set at the first miss and cleared by any
                                        ' later hit, so it ends up True exactly when no remaining
                                        ' pipe connects.
                                        If index = TempPipeList.Count - 1 Then
                                            StartJunction = True
                                            TransferDebug.DebugWriteline("  Pipe " & O.PCFAFT & " Start Point has no intersections ")
                                        End If

                                    End If
                                Next
                            End If
                        Else
                            For index As Integer = TempPipeList.Count - 1 To 0 Step -1

                                If O.PCFPointEnd().CompareToClose(TempPipeList(index).PCFPointStart) = 0 Or
                                    O.PCFPointEnd().CompareToClose(TempPipeList(index).PCFPointEnd) = 0 Then
                                    ' When the candidate's start meets the chain's end, its far
                                    ' end is appended. The collinearity test below uses the
                                    ' chain's second-to-last point and the candidate's second
                                    ' point.
                                    If O.PCFPointEnd().CompareToClose(TempPipeList(index).PCFPointStart) = 0 Then
                                        TransferDebug.DebugWriteline("  Pipe " & Pipecount & " Found Pipe " & TempPipeList(index).PCFAFT & " with StartPoint connects at EndPoint")
                                        RENVEVIA = RENVEVIA & TempPipeList(index).PCFAFT & ")"
                                        O.PCFPointEnd.DisplayInfo = SetDisplayInfo(TempPipeList(index).PCFPointStart.DisplayInfo, O.PCFPointEnd.DisplayInfo)

                                        If DoesPointFallOnLine(O.PCFPoints(O.PCFPoints.Count - 2).pointCartesian, TempPipeList(index).PCFPoints(1).pointCartesian, O.PCFPointEnd().pointCartesian) Then
                                            O.PCFPoints(O.PCFPoints.Count - 1).DoNotUseAsSegment = True
                                        End If
                                        O.PCFPoints.Add(TempPipeList(index).PCFPointEnd)
                                        O.PropLength = O.PropLength + TempPipeList(index).PropLength
                                    Else
                                        TransferDebug.DebugWriteline("  Pipe " & Pipecount & " Found Pipe " & TempPipeList(index).PCFAFT & " with EndPoint connects at EndPoint")
                                        RENVEVIA = RENVEVIA & TempPipeList(index).PCFAFT & ")"
                                        O.PCFPointEnd.DisplayInfo = SetDisplayInfo(O.PCFPointEnd.DisplayInfo, TempPipeList(index).PCFPointStart.DisplayInfo)

                                        ' When the candidate's end meets the chain's end, its
                                        ' start is appended as the new chain end.
                                        O.PCFPoints.Add(TempPipeList(index).PCFPointStart)
                                        O.PropLength = O.PropLength + TempPipeList(index).PropLength
                                    End If
                                    TransferDebug.DebugWriteline("  Removing Pipe " & TempPipeList(index).PCFAFT)
                                    TempPipeList.RemoveAt(index)
                                    EndSideDone = False
                                    Exit For

                                Else
                                    ' As on the start side, EndSideDone stays True only if no
                                    ' remaining pipe connects to the end.
                                    If index = TempPipeList.Count - 1 Then
                                        EndSideDone = True
                                        TransferDebug.DebugWriteline("  Pipe " & O.PCFAFT & " End Point has no intersections ")
                                    End If
                                End If
                            Next
                        End If
                        ' With no pipes left, both flags are forced so the inner loop stops.
                        If TempPipeList.Count = 0 Then
                            StartJunction = True
                            EndSideDone = True
                        End If
                    Catch ex As Exception
                        Dim dummy As Object
                        ShowMessage(ex, dummy, "")
                    End Try
                Loop

                ' The finished chain goes back into the list with its label in PCFAFT. The next
                ' unused pipe then starts a new chain.
                If TempPipeList.Count = 0 Then
                    EndJunction = True
                    O.PCFAFT = RENVEVIA
                    Me.Add(O)
                Else
                    O.PCFAFT = RENVEVIA
                    Me.Add(O)
                    O = TempPipeList(0)
                    RENVEVIA = "(" & O.PCFAFT & ")"
                    TempPipeList.RemoveAt(0)
                    Pipecount = Pipecount + 1
                    TransferDebug.DebugWriteline("Pipe " & O.PCFAFT)
                End If
            Loop
        Catch ex As Exception
            ' Puts back the current chain and every pipe not yet joined, so no pipe is lost from
            ' the list when an error escapes.
            If TempPipeList IsNot Nothing Then
                If O IsNot Nothing AndAlso Not Me.Contains(O) Then Me.Add(O)
                Me.AddRange(TempPipeList)
            End If
            Dim dummy As Object
            ShowMessage(ex, dummy, "")
        End Try
    End Sub
    ''' <summary>
    ''' Tests whether PointToCheck lies on the line through StartPoint and EndPoint, with closeness
    ''' decided by CommonNumbers.NearRealNumbers. A level line is tested first, then a vertical one,
    ''' then slope and intercept. For example, (0,0) to (10,10) gives slope 1 and intercept 0, so
    ''' (5,5) returns True.
    ''' </summary>
    Private Function DoesPointFallOnLine(StartPoint As PointF, EndPoint As PointF, PointToCheck As PointF) As Boolean

        Dim slope As Single = EndPoint.Y - StartPoint.Y
        Dim yintercept As Single
        ' Coincident endpoints are caught here, so they are treated as a level line.
        If CommonNumbers.NearRealNumbers(slope, 0, 0.99999) Then
            'If the slope is 0 then its a line Y = StartPoint.Y
            If CommonNumbers.NearRealNumbers(PointToCheck.Y, StartPoint.Y, 0.99999) Then
                Return True
            Else
                Return False
            End If
        End If

        If CommonNumbers.NearRealNumbers(EndPoint.X - StartPoint.X, 0, 0.99999) Then
            'if the slope is infinity... then check X
            If CommonNumbers.NearRealNumbers(PointToCheck.X, StartPoint.X, 0.99999) Then
                Return True
            Else
                Return False
            End If

        End If
        slope = (EndPoint.Y - StartPoint.Y) / (EndPoint.X - StartPoint.X)
        yintercept = StartPoint.Y - slope * StartPoint.X

        If CommonNumbers.NearRealNumbers(PointToCheck.Y, slope * PointToCheck.X + yintercept, 0.995) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the first label when both match after trimming; otherwise returns both on two lines.
    ''' For example, "3-2" and "4-1" give "3-2", a new line, then "4-1".
    ''' </summary>
    Public Function SetDisplayInfo(DI1 As String, DI2 As String) As String

        If DI1.Trim = DI2.Trim Then Return DI1 Else Return DI1 & vbNewLine & DI2
    End Function
    ''' <summary>
    ''' Chains pipes between junction centres like MakeCombinedPipes, but matches points exactly
    ''' with CompareTo. It keeps every pipe in list order and adds no labels, lengths, display text
    ''' or error handling.
    ''' </summary>
    Friend Sub MakeCombinedPipesOld()
        'attempts to reformat the PCF objects so they're a better fit for customer model data.  
        'this part of the code is to help paste undesired pipes together to make one pipe.  It won't work right all of the time.

        Dim TempPipeList As New List(Of PCFObject)
        Dim P As PCFObject

        For index As Integer = Me.Count - 1 To 0 Step -1

            If Me(index).PCFObjectType = PCFObjectTypeEnum.Pipe Then
                P = Me(index)
                Me.RemoveAt(index)
                TempPipeList.Insert(0, P)

            End If
        Next
        Dim centerpointlist As SortedDictionary(Of PCFPoint, PCFObject) = MakeCenterPointList()

        Dim EndJunction As Boolean = False
        Dim StartJunction As Boolean = False
        Dim EndSideDone As Boolean = False
        Dim O As PCFObject = Nothing

        If TempPipeList.Count > 0 Then 'initialize
            O = TempPipeList(0)
            TempPipeList.RemoveAt(0)
        End If

        Do Until EndJunction
            StartJunction = False
            EndSideDone = False


            Do Until StartJunction And EndSideDone
                If centerpointlist.ContainsKey(O.PCFPointEnd) Or EndSideDone Then
                    'It's a junction, searching for route...
                    EndSideDone = True
                    If centerpointlist.ContainsKey(O.PCFPointStart) Or StartJunction Then
                        StartJunction = True
                    Else
                        'find a pipe
                        For index As Integer = TempPipeList.Count - 1 To 0 Step -1

                            ' A candidate whose end meets the chain's start contributes its start
                            ' point, and one whose start meets it contributes its end point.
                            If TempPipeList(index).PCFPointEnd.CompareTo(O.PCFPointStart) = 0 Then
                                O.PCFPoints.Insert(0, TempPipeList(index).PCFPointStart)
                                TempPipeList.RemoveAt(index)
                                StartJunction = False
                                Exit For
                            ElseIf TempPipeList(index).PCFPointStart.CompareTo(O.PCFPointStart) = 0 Then
                                O.PCFPoints.Insert(0, TempPipeList(index).PCFPointEnd)
                                TempPipeList.RemoveAt(index)
                                StartJunction = False
                                Exit For
                            Else

                                ' Set on every miss but cleared by the hit that exits, so after a
                                ' full pass with no hit it is True.
                                StartJunction = True
                            End If
                        Next
                        'if found remove from TempPipeList and insert as point 0 in the current pipe and set loop to start junction = false
                    End If

                Else
                    For index As Integer = TempPipeList.Count - 1 To 0 Step -1
                        If TempPipeList(index).PCFPointStart.CompareTo(O.PCFPointEnd) = 0 Then
                            O.PCFPoints.Add(TempPipeList(index).PCFPointEnd)
                            TempPipeList.RemoveAt(index)
                            EndSideDone = False
                            Exit For
                        ElseIf TempPipeList(index).PCFPointEnd.CompareTo(O.PCFPointEnd) = 0 Then
                            O.PCFPoints.Add(TempPipeList(index).PCFPointStart)
                            TempPipeList.RemoveAt(index)
                            EndSideDone = False
                            Exit For
                        Else
                            EndSideDone = True
                        End If
                    Next

                End If
                If TempPipeList.Count = 0 Then
                    StartJunction = True
                    EndSideDone = True
                End If
            Loop

            Me.Add(O)
            If TempPipeList.Count = 0 Then
                EndJunction = True
            Else
                O = TempPipeList(0)
                TempPipeList.RemoveAt(0)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Does not join pipes. It gives every pipe end that is not already a junction centre its own
    ''' Branch object with one CENTRE-POINT. The pipes are then re-added after all the new branches.
    ''' </summary>
    Friend Sub MakeCombinedPipesWithBranches()
        'attempts to reformat the PCF objects so they're a better fit for customer model data.  
        'this part of the code is to help paste undesired pipes together to make one pipe.  It won't work right all of the time.

        Dim TempPipeList As New List(Of PCFObject)
        Dim P As PCFObject

        For index As Integer = Me.Count - 1 To 0 Step -1
            If Me(index).PCFObjectType = PCFObjectTypeEnum.Pipe Then
                P = Me(index)
                Me.RemoveAt(index)
                TempPipeList.Insert(0, P)
            End If
        Next

        Dim centerpointlist As SortedDictionary(Of PCFPoint, PCFObject) = MakeCenterPointList()

        For Each O As PCFObject In TempPipeList
            If centerpointlist.ContainsKey(O.PCFPointStart) = False Then
                Dim B1 As New PCFObject(PCFObjectTypeEnum.Branch)
                ' The new centre copies the end point's coordinates, diameter, display text and
                ' projected position. It is added to the dictionary, so pipes sharing that end
                ' reuse it.
                Dim NewCenter As New PCFPoint("CENTRE-POINT", O.PCFPointStart.X, O.PCFPointStart.Y, O.PCFPointStart.Z, O.PCFPointStart.NominalDiameter, O.PCFPointStart.DisplayInfo)
                NewCenter.pointCartesian = O.PCFPointStart.pointCartesian
                B1.PCFPoints.Add(NewCenter)
                Me.Add(B1)
                centerpointlist.Add(NewCenter, B1)
            End If
            If centerpointlist.ContainsKey(O.PCFPointEnd) = False Then
                Dim B2 As New PCFObject(PCFObjectTypeEnum.Branch)
                Dim NewCenter As New PCFPoint("CENTRE-POINT", O.PCFPointEnd.X, O.PCFPointEnd.Y, O.PCFPointEnd.Z, O.PCFPointEnd.NominalDiameter, O.PCFPointEnd.DisplayInfo)
                NewCenter.pointCartesian = O.PCFPointEnd.pointCartesian
                B2.PCFPoints.Add(NewCenter)
                Me.Add(B2)
                centerpointlist.Add(NewCenter, B2)
            End If
        Next
        For Each O As PCFObject In TempPipeList
            Me.Add(O)
        Next
    End Sub

    ''' <summary>
    ''' Turns an object's points into pipe segments. Two distinct points give one pipe. Three or
    ''' more give one pipe from each non-centre point to the centre. Fewer than two points, or two
    ''' equal ones, give an empty list.
    ''' </summary>
    Friend Function Split(PCFObj As PCFObject) As List(Of PCFObject)
        'temporarily splits pipes for conversion

        Dim ReturnList As New List(Of PCFObject)
        If PCFObj.PCFPoints.Count = 2 Then
            If PCFObj.PCFPoints(0).CompareTo(PCFObj.PCFPoints(1)) <> 0 Then
                Dim NewObj As New PCFObject(PCFObjectTypeEnum.Pipe)
                Dim NewPoint As PCFPoint = PCFObj.PCFPoints(0).Copy("END-POINT")
                NewObj.PCFPoints.Add(NewPoint)
                NewPoint = PCFObj.PCFPoints(1).Copy("END-POINT")
                NewObj.PCFPoints.Add(NewPoint)
                ReturnList.Add(NewObj)
            End If

        Else
            If PCFObj.PCFPoints.Count > 2 Then

                ' Any point that compares equal to this centre is skipped, as it would make a
                ' zero-length segment.
                Dim CenterPoint As PCFPoint = PCFObj.PCFPointCenter()
                Dim CenterOld As Boolean = False
                For Each p As PCFPoint In PCFObj.PCFPoints

                    If p.PointName = "CENTRE-POINT" Then CenterOld = True
                    If p.CompareTo(CenterPoint) = 0 Then Continue For
                    Dim NewObj As New PCFObject(PCFObjectTypeEnum.Pipe)
                    Dim NewPoint As PCFPoint = p.Copy("END-POINT")
                    Dim PCFPointCenter As PCFPoint = CenterPoint.Copy("END-POINT")

                    ' Points listed before the CENTRE-POINT run toward the centre, and points
                    ' after it run away from it. Points E1, E2, C, B therefore give E1→C, E2→C and
                    ' C→B.
                    If CenterOld Then
                        NewObj.PCFPoints.Add(PCFPointCenter)
                        NewObj.PCFPoints.Add(NewPoint)
                    Else
                        NewObj.PCFPoints.Add(NewPoint)
                        NewObj.PCFPoints.Add(PCFPointCenter)
                    End If
                    ReturnList.Add(NewObj)

                Next
            End If
        End If
        Return ReturnList
    End Function

    ''' <summary>
    ''' Removes pipes whose projected start and end coincide. Points count as coinciding when both
    ''' coordinate ratios lie within 0.005% of 1.
    ''' </summary>
    Friend Sub RemoveNothingPipes()
        'removes pipes with zero length and no graphic relevance from the list
        Dim MarkedForRemoval As New List(Of PCFObject)
        For Each PCFObj As PCFObject In Me
            If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                ' VB's / is floating-point. An end coordinate of 0 gives infinity or NaN rather
                ' than an error, the comparisons fail, and that pipe is kept.
                If (PCFObj.PCFPointStart().pointCartesian.X / PCFObj.PCFPointEnd().pointCartesian.X > 0.99995 AndAlso
                    PCFObj.PCFPointStart.pointCartesian.X / PCFObj.PCFPointEnd.pointCartesian.X < 1.00005 AndAlso
                    PCFObj.PCFPointStart.pointCartesian.Y / PCFObj.PCFPointEnd.pointCartesian.Y > 0.99995 AndAlso
                    PCFObj.PCFPointStart.pointCartesian.Y / PCFObj.PCFPointEnd.pointCartesian.Y < 1.00005) Then
                    MarkedForRemoval.Add(PCFObj)
                End If
            End If
        Next
        For Each obj As PCFObject In MarkedForRemoval
            Me.Remove(obj)
        Next


    End Sub
    ''' <summary>
    ''' Replaces every point's projected position, overwriting any shift or scale applied earlier.
    ''' </summary>
    Friend Sub MakeCartesianPoints()

        For Each PCFObj As PCFObject In Me
            For Each p As PCFPoint In PCFObj.PCFPoints
                p.pointCartesian = MakeCartesianPoint(p)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Shifts every projected point by Origin.
    ''' </summary>
    Friend Sub ChangeOriginAndStretch(Origin As PointF, StretchX As Single, StretchY As Single)
        For Each PCFObj As PCFObject In Me
            For Each p As PCFPoint In PCFObj.PCFPoints
                p.pointCartesian = New PointF(p.pointCartesian.X + Origin.X, p.pointCartesian.Y + Origin.Y)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Projects a 3D point onto the drawing plane, dividing by CommonNumbers.Sqrt(5). If an error
    ''' occurs, whatever part of the result was already set is returned.
    ''' </summary>
    Friend Function MakeCartesianPoint(Point As PCFPoint) As PointF
        Dim R As New PointF(0, 0)
        Try

            ' For CNF usage, Y is the vertical axis: X' = 2(X−Z)/k and Y' = (X+Z)/k − Y, where k =
            ' CommonNumbers.Sqrt(5).
            If FileType = TransferPipeLayout_Form.FormUsageEnum.FormUsageENumCNF Then
                R.X = CSng(((Point.X - Point.Z) * 2) / CommonNumbers.Sqrt(5))
                R.Y = CSng((Point.X + Point.Z) * 1 / CommonNumbers.Sqrt(5) - Point.Y)
            Else
                ' Otherwise Z is vertical: X' = 2(X−Y)/k and Y' = −(X+Y)/k − Z. For example,
                ' (5,0,0) gives X' = 10/k and Y' = −5/k.
                R.X = CSng(-((Point.Y - Point.X) * 2) / CommonNumbers.Sqrt(5))
                R.Y = CSng(-(Point.Y + Point.X) * 1 / CommonNumbers.Sqrt(5) - Point.Z)
            End If
        Catch ex As Exception
            Return R
        End Try
        Return R
    End Function
End Class
