Imports PipingNet   'Piping Network NameSpace


''' <summary>
''' One imported layout item. It holds its points, in the order they were read with any centre
''' point placed second, along with its raw properties and the derived length, diameter,
''' elevations and units.
''' </summary>
Friend Class PCFObject

    Private ShowAdvancedProperties As Boolean = False

    'Imported attributes of the given PCF object
    Friend Property PCFObjectType As PCFObjectTypeEnum
    Friend Property PCFUsageType As TransferPipeLayout_Form.FormUsageEnum
    Friend Property PCFPoints As New List(Of PCFPoint)
    Friend Property PCFProperties As New List(Of PCFProperty)
    Friend Property PCFOriginalType As String = ""
    Friend Property PCFMisc As String = ""
    Friend Property PCFAFT As String = ""
    Friend Property PCFFromNode As Integer = 0                                  'Records line number in CII file for "FROM NODE"
    Friend Property PCFToNode As Integer = 0                                    'Records line number in CII file for "TO NODE"
    Friend Property PCFObjectLink As PCFObject                                  'This is a pointer to a linked object. Such as an intermediate vertex for a ZLC pipe segment.
    Friend Property PCFObjectTypeOverride As GlobalDeclarations.JunctionTypeEnum = -1           'When user changes the diagram symbol, this links the new diagram type to a new CII type (on the point window)
    Friend Property PCFUniqueIndex As Integer                                   'The unique CNF index from original file. This is the SEQUENCE NO in the original CNF file.
    Friend Property PCFTypeIndex As Integer                                     'The index of CNF object on the CNF file
    Friend Property PCFDescription As String                                    'When the object is create by an RENVEVIA, this is the Type of Thing in RENVEVIA (ie, pipe, hanger...)
    Friend Property PropDiameter As Single      'Found attributes of the given PCF object. These values or refined, calculated or added.
    Friend Property PropWallThickness As Single
    Friend Property PropInsulationThickness As Single
    Friend Property PropLength As Single
    Friend Property PropMaterial As String = ""
    Friend Property PropTemperature As Single
    Friend Property PropPressure As Single
    Friend Property PropElevationIn As Single
    Friend Property PropElevationOut As Single
    Friend Property PropBendAngle As Single                                 'PHI
    Friend Property PropBendRadius As Single                                'CENTRE-TO-END
    Friend Property PropBendAsPipe As Boolean
    Friend Property PropPipeIsZLC As Boolean
    Friend Property PropPipeBendLosses As New List(Of Tuple(Of Single, Single))           'Item1 = Bend Radius = R; Item2 = Bend Angle = phi


    'Engineering Units for transfered items
    Friend Property PropDiameterUnits As String = ""
    Friend Property PropWallThicknessUnits As String = ""
    Friend Property PropInsulationThicknessUnits As String = ""
    Friend Property PropLengthUnits As String = ""
    Friend Property PropTemperatureUnits As String = ""
    Friend Property PropPressureUnits As String = ""
    Friend Property PropElevationUnits As String = ""

    'SubType of Valve Values
    Friend Property PropValveSubtype As PCFValveSubTypeEnum = PCFValveSubTypeEnum.User

    'EPANET coorsponding nodes - Required to reconnect split items
    Friend Property EPAJct As EpaNetFile.EPA_CommonJct
    Friend Property EPAPipe As EpaNetFile.EPA_Pipe

    'Possibly going to need the pipe materials to identify a pipe's diameter in RENVEVIA for friction losses
    Friend Property PipeRENVEVIAMaterial As String = "" 'hard to return the real value until the pipe connections have been determined
    Friend Property PipeRENVEVIASize As String = ""      'hard to return the real value until the pipe connections have been determined
    Friend Property PipeRENVEVIAType As String = ""      'Schedule 40,

    'Supporting properties for different object types
    Friend Property PropMessageRoundText As String = ""          'This is temp text for rounding messages in the PCF original file. If it can not find a matching item to syncornize with, then it uses this text and alerts the user.
    Friend Property PropMessageRoundCoordinate As String = ""    'This is temp text with Local Coordinate in Diagram for the above text. It can be used to move the object in the floorplan and physical diagram.

    ' CNF Properties    
    Friend Property PropPipingSpecification As String = ""       'In the CII file, on ITEM-CODE has piping spec in the description, not in the RENVEVIA-TYPE. This RENVEVIA-TYPE does not have the spec.


    'Constructor
    Public Sub New(ePCFObjectType As PCFObjectTypeEnum)
        PCFObjectType = ePCFObjectType
    End Sub

    Public Sub PointAdd(sPoint As String)
        ' The line must read "NAME X Y Z [diameter]" with at least four tokens separated by
        ' spaces. Val turns text that is not a number into 0.
        Dim a() As String = sPoint.Split({" "}, StringSplitOptions.RemoveEmptyEntries)
        Dim X As Single = Val(a(1).Trim)
        Dim Y As Single = Val(a(2).Trim)
        Dim Z As Single = Val(a(3).Trim)

        'IF the CENTRE-POINT is not the first point, then put it first
        If a(0).Trim = "CENTRE-POINT" And PCFPoints.Count > 0 Then
            ' Five or more tokens give the centre point a diameter, as in the other branch.
            If a.Length >= 5 Then
                PCFPoints.Insert(1, New PCFPoint(a(0).Trim, X, Y, Z, Val(a(4).Trim), ""))
            Else
                PCFPoints.Insert(1, New PCFPoint(a(0).Trim, X, Y, Z, 0, ""))
            End If
        Else
            If a.Length < 5 Then
                PCFPoints.Add(New PCFPoint(a(0).Trim, X, Y, Z, 0, ""))
            Else
                PCFPoints.Add(New PCFPoint(a(0).Trim, X, Y, Z, Val(a(4).Trim), ""))
            End If
        End If
    End Sub

    Public Sub MessageRoundCoordinateAdd(sPoint As String)
        Dim a() As String = sPoint.Split({" "}, StringSplitOptions.RemoveEmptyEntries)
        Dim X As Single = Val(a(1).Trim)
        Dim Y As Single = Val(a(2).Trim)
        Dim Z As Single = Val(a(3).Trim)

        PropMessageRoundCoordinate = X & " " & Y & " " & Z
    End Sub

    Public Sub PropertiesAdd(PCFProp As PCFProperty)
        PCFProperties.Add(PCFProp)
    End Sub

    Public Sub PropertiesAdd(name As String, value As String)
        PCFProperties.Add(New PCFProperty(name, value))
    End Sub
    Public Sub PropertiesAdd(name As String)
        Dim a() As String = name.Split({" "}, StringSplitOptions.RemoveEmptyEntries)
        If a.Length > 1 Then
            ' The value keeps its leading space. "ITEM-CODE ABC 1" gives name "ITEM-CODE" and
            ' value " ABC 1". FindItemCode hands that value back unchanged.
            PCFProperties.Add(New PCFProperty(a(0), name.Substring(name.IndexOf(" ")))) 'not shifted from element 0 of unique text
        Else
            If a.Length > 0 Then
                PCFProperties.Add(New PCFProperty(a(0), ""))
            Else
                PCFProperties.Add(New PCFProperty("", ""))
            End If
        End If
    End Sub

    Public Function PCFPointCenter() As PCFPoint
        For Each pP As PCFPoint In PCFPoints
            ' The name is compared after trimming, so padded names still match.
            If pP.PointName.Trim = "CENTRE-POINT" Then Return pP
        Next
        'If a center pointer is not found, then return the start point.
        If PCFPoints.Count > 0 Then
            Return PCFPoints(0)
        Else
            ' This placeholder point named "EMPTY" means callers always get a point back, even
            ' with an empty list.
            Return New PCFPoint("EMPTY", 64, 64, 64, 0, "")
        End If
    End Function

    Public Function PCFPointStart() As PCFPoint
        Dim pP As PCFPoint
        If PCFPoints.Count > 0 Then
            pP = PCFPoints(0)
        Else
        End If
        Return pP
    End Function

    Public Function PCFPointEnd() As PCFPoint
        Dim pP As PCFPoint
        If PCFPoints.Count > 0 Then
            pP = PCFPoints(PCFPoints.Count - 1)
        Else
        End If
        Return pP
    End Function

    Public Function PCFGetPoints() As String
        Dim sList As String = ""
        For Each pP As PCFPoint In PCFPoints
            ' Each point is shown by the first letter of its name, so every name must be at
            ' least one character long.
            sList += pP.PointName.Substring(0, 1) & "(" & pP.X & "," & pP.Y & "," & pP.Z & ") "
        Next
        Return sList
    End Function

    Public Function PCFGet2dPointsPoints() As System.Drawing.PointF()
        ' With no points the upper bound is -1, which gives an empty array.
        Dim p(PCFPoints.Count - 1) As System.Drawing.PointF
        For i As Integer = 0 To PCFPoints.Count - 1
            p(i) = PCFPoints(i).pointCartesian
        Next
        Return p
    End Function

#Region " Overrides "
    Public Overrides Function ToString() As String
        Dim sList As String = ""
        sList += "Imported Object Type: " & PCFOriginalType.ToString & vbCrLf
        sList += "RENVEVIA Object Type: " & PCFObjectType.ToString.ToUpper & vbCrLf
        ' -1 means the user has not picked an override type.
        If PCFObjectTypeOverride() = -1 Then
            sList += "User RENVEVIA Override Object Type: NOT SET" & vbCrLf
        Else
            sList += "User RENVEVIA Override Object Type: " & PCFObjectTypeOverride.ToString & vbCrLf
        End If
        If PCFUsageType = TransferPipeLayout_Form.FormUsageEnum.FormUsageENumCNF Then
            sList += "Object Unique Index: " & PCFUniqueIndex & vbCrLf
            sList += PCFOriginalType & " Index: " & PCFTypeIndex & vbCrLf & vbCrLf
        Else
            sList += "Object Unique Index: " & PCFUniqueIndex & vbCrLf & vbCrLf
        End If

        If PCFObjectType = PCFObjectTypeEnum.Pipe Then
            sList += "Length: " & FormatNumber(PropLength, 2) & " " & PropLengthUnits & vbCrLf
            sList += "Diameter: " & FormatNumber(PropDiameter, 2) & " " & PropDiameterUnits & vbCrLf & vbCrLf
        Else
            ' Single-point items never set PropElevationOut, so 0 there is shown as one
            ' elevation.
            If PropElevationIn = PropElevationOut Or PropElevationOut = 0 Then
                sList += "Elevation: " & FormatNumber(PropElevationIn, 2) & " " & PropElevationUnits & vbCrLf & vbCrLf
            Else
                sList += "Elevation In: " & FormatNumber(PropElevationIn, 2) & " " & PropElevationUnits & vbCrLf
                sList += "Elevation Out: " & FormatNumber(PropElevationOut, 2) & " " & PropElevationUnits & vbCrLf & vbCrLf
            End If
        End If

        sList += "Points: " & vbCrLf
        ' A point with an empty name makes PointName(0) throw. The remaining points are left
        ' out of the summary without any message.
        Try
            For Each pP As PCFPoint In PCFPoints
                sList += "  " & pP.PointName(0) & "     3D: (" & FormatNumber(pP.X, 2) & ", " & FormatNumber(pP.Y, 2) & ", " & FormatNumber(pP.Z, 2) & ")       2D:(" & FormatNumber(pP.pointCartesian.X, 2) & ", " & FormatNumber(pP.pointCartesian.Y, 2) & ")" & vbCrLf
            Next
        Catch ex As Exception

        End Try

        sList += vbCrLf

        If ShowAdvancedProperties Then
            sList += "MISC: " & vbCrLf & PCFMisc.ToString & vbCrLf
            sList += "PROPERTIES: " & vbCrLf
            For Each pP As PCFProperty In PCFProperties
                sList += "  " & pP.Name.ToString & ": " & pP.Value.ToString & vbCrLf
            Next
        Else
            If PCFUsageType = TransferPipeLayout_Form.FormUsageEnum.FormUsageENumCNF Then
                Try
                    If PCFMisc.Contains("Temperature #1") Then
                        ' In CNF mode only the MISC text before "Temperature #1" is shown.
                        ' Without that marker no MISC is shown.
                        Dim sMisc As String = PCFMisc.Substring(0, PCFMisc.IndexOf("Temperature #1"))
                        sList += "MISC: " & vbCrLf & sMisc
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
        Return sList
    End Function

    ''' <summary>
    ''' The flag stays set after this call, so later plain ToString calls keep the same detail
    ''' level.
    ''' </summary>
    Friend Overloads Function ToString(ShowAdvanced As Boolean) As String
        ShowAdvancedProperties = ShowAdvanced
        Return Me.ToString
    End Function

#End Region

    Friend Function Split() As List(Of PCFObject)
        Dim pL As New List(Of PCFObject)
        Return pL
    End Function


    Friend Sub CalculatePropertyLength(units As String)

        Dim totalLength As Single = 0
        Try
            If PCFPoints.Count > 1 Then
                For i As Integer = 0 To PCFPoints.Count - 2
                    ' Sums the straight segments between consecutive points. (0,0,0) to
                    ' (3,4,0) to (3,4,12) gives 5 + 12 = 17. Fewer than two points gives 0.
                    totalLength += CommonNumbers.Sqrt((PCFPoints(i + 1).X - PCFPoints(i).X) * (PCFPoints(i + 1).X - PCFPoints(i).X) + (PCFPoints(i + 1).Y - PCFPoints(i).Y) * (PCFPoints(i + 1).Y - PCFPoints(i).Y) + (PCFPoints(i + 1).Z - PCFPoints(i).Z) * (PCFPoints(i + 1).Z - PCFPoints(i).Z))
                Next
            End If
            PropLength = totalLength
        Catch
            PropLength = 0
        End Try
        ' The units are stored even when the length fell back to 0.
        PropLengthUnits = units
    End Sub
    '----------------------------------------------------------------
    Friend Sub SetPropertyMaterial(material As String)
        PropMaterial = material
    End Sub
    '-----------------------------------------------------------------
    Friend Sub FindPropertyDiameter(units As String)
        ' Needs at least two points. Otherwise the diameter and its units keep their earlier
        ' values. Only the first point's nominal diameter is used.
        If PCFPoints.Count > 1 Then
            PropDiameter = PCFPoints(0).NominalDiameter
            PropDiameterUnits = units
        End If
    End Sub
    '-----------------------------------------------------------------
    Friend Sub FindPropertyElevation(units As String)
        ' A single point sets only the inlet elevation. The outlet keeps whatever it held
        ' before.
        If PCFPoints.Count > 0 And PCFPoints.Count < 2 Then
            PropElevationIn = PCFPointStart().Elevation
            PropElevationUnits = units
        ElseIf PCFPoints.Count > 1 Then
            PropElevationIn = PCFPointStart().Elevation
            PropElevationOut = PCFPointEnd().Elevation
            PropElevationUnits = units
        End If
    End Sub
    '-----------------------------------------------------------------
    Friend Function FindItemCode() As String
        For Each pP As PCFProperty In PCFProperties
            ' The match is exact and case-sensitive. The first matching property wins.
            If pP.Name = "ITEM-CODE" Then
                Return pP.Value
            End If
        Next
        Return ""
    End Function
    '-----------------------------------------------------------------
    Friend Function GetMaterialName() As String

        ' PCFDescription must be longer than 15 characters. The first 15 are dropped and the
        ' rest is trimmed.
        Return PCFDescription.Substring(15).Trim

    End Function

End Class
