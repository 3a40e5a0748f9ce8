' Models one element of a parsed configuration: a type tag, from/to identifiers, a list of named
' 3D points, a list of name/value properties, and pipe attributes such as diameter, wall thickness
' and per-case pressures and expansion coefficients. Text lines come in through PointAdd and
' PropertiesAdd. Each first collapses runs of spaces and then splits on single spaces. cnfCenter
' and cnfGetPoints read the point list back: the first picks a reference point and the second
' renders every point as text.
Option Strict Off
Option Explicit On
Class CNFObject
    '*******************************
    Friend Property CNFObjectType As CNFObjectTypeEnum
    ''' <summary>
    ''' These two start as empty strings, unlike the other string properties, which start as
    ''' Nothing.
    ''' </summary>
    Friend Property CNFObjectIDFrom As String = ""
    Friend Property CNFObjectIDTo As String = ""
    ''' <summary>
    ''' Both lists are created along with the object, so the Add methods can append without a null
    ''' check.
    ''' </summary>
    Friend Property CNFPoints As New List(Of CNFPoint)
    Friend Property CNFProperties As New List(Of CNFProperty)
    Friend Property CNFOriginalType As String
    Friend Property CNFMisc As String
    ''' <summary>
    ''' These hold other CNFObject instances, so objects can be linked forward and back.
    ''' </summary>
    Friend Property NextCNFObject As CNFObject
    Friend Property PrevCNFObject As CNFObject
    ' General Pipe Properties
    Friend Property NodeNumberFROM As String
    Friend Property NodeNumberTO As String
    Friend Property X As Single   ' coordinate along axis
    Friend Property Y As Single   ' coordinate along axis
    Friend Property Z As Single   ' coordinate along axis
    Friend Property Diameter As Single
    Friend Property WallThickness As Single
    Friend Property InsulationThickness As Single
    Friend Property CorrosionAllowance As Single
    Friend Property ThermalExpansionCoefficient01 As Single
    Friend Property ThermalExpansionCoefficient02 As Single
    Friend Property ThermalExpansionCoefficient03 As Single
    Friend Property ThermalExpansionCoefficient04 As Single
    Friend Property ThermalExpansionCoefficient05 As Single
    Friend Property ThermalExpansionCoefficient06 As Single
    Friend Property ThermalExpansionCoefficient07 As Single
    Friend Property ThermalExpansionCoefficient08 As Single
    Friend Property ThermalExpansionCoefficient09 As Single
    Friend Property Pressure01 As Single
    Friend Property Pressure02 As Single
    Friend Property Pressure03 As Single
    Friend Property Pressure04 As Single
    Friend Property Pressure05 As Single
    Friend Property Pressure06 As Single
    Friend Property Pressure07 As Single
    Friend Property Pressure08 As Single
    Friend Property Pressure09 As Single
    Friend Property ElasticModulus As Single
    Friend Property Poisson As Single
    Friend Property PipeDensity As Single
    Friend Property InsulationDensity As Single
    Friend Property FluidDensity As Single
    Friend Property MinusMillTolerance As Single
    Friend Property PlusMillTolerance As Single
    Friend Property SeamWeld As Single   ' Seam weld Angle
    Friend Property Hydro As Single   ' Hydro-test Pressure
    Friend Property ElasticModulus01 As Single
    Friend Property ElasticModulus02 As Single
    Friend Property ElasticModulus03 As Single
    Friend Property ElasticModulus04 As Single
    Friend Property ElasticModulus05 As Single
    Friend Property ElasticModulus06 As Single
    Friend Property ElasticModulus07 As Single
    Friend Property ElasticModulus08 As Single
    Friend Property ElasticModulus09 As Single
    '*******************************
    Public Sub New(ByVal ecnfObjectType As CNFObjectTypeEnum)
        MyBase.New()
        CNFObjectType = ecnfObjectType
    End Sub
    Public Sub PointAdd(ByVal sPoint As String)
        ' Expects "NAME X Y Z". For example, "END-POINT  1.5   2  3" collapses to "END-POINT 1.5 2
        ' 3" and splits into four tokens, and CSng converts the last three. Fewer than four tokens
        ' makes the array indexing fail.
        sPoint = sPoint.Replace("    ", " ").Replace("   ", " ").Replace("  ", " ").Trim
        Dim arr = sPoint.Split(" ")
        ' A CENTRE-POINT is inserted at index 1, right after the first point already held. When
        ' the list is empty it is appended and becomes index 0.
        If arr(0).Trim = "CENTRE-POINT" And CNFPoints.Count > 0 Then
            ' Centre-Point is kept near the front for easier readability
            CNFPoints.Insert(1, New CNFPoint(arr(0).Trim, CSng(arr(1).Trim), CSng(arr(2).Trim), CSng(arr(3).Trim)))
        Else
            CNFPoints.Add(New CNFPoint(arr(0).Trim, CSng(arr(1).Trim), CSng(arr(2).Trim), CSng(arr(3).Trim)))
        End If
    End Sub
    Public Sub PropertiesAdd(ByVal cnfProp As CNFProperty)
        CNFProperties.Add(cnfProp)
    End Sub
    Public Sub PropertiesAdd(ByVal name As String, ByVal value As String)
        CNFProperties.Add(New CNFProperty(name, value))
    End Sub
    Public Sub PropertiesAdd(ByVal name As String)
        ' Only the first two tokens are kept, as name and value. For example, "WEIGHT 12 KG" gives
        ' ("WEIGHT","12") and drops "KG", and a single token gets an empty value.
        name = name.Replace("    ", " ").Replace("   ", " ").Replace("  ", " ").Replace("  ", " ").Replace("  ", " ").Trim
        Dim arr = name.Split(" ")
        If arr.Length > 1 Then
            CNFProperties.Add(New CNFProperty(arr(0), arr(1)))
        Else
            If arr.Length > 0 Then

                CNFProperties.Add(New CNFProperty(arr(0), ""))
            Else
                CNFProperties.Add(New CNFProperty("", ""))

            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the first point named CENTRE-POINT. Failing that it returns the first point, and on
    ''' an empty list a new point named "EMPTY" that is not added to the list.
    ''' </summary>
    Public Function cnfCenter() As CNFPoint
        For Each ocnfPts As CNFPoint In CNFPoints
            If ocnfPts.PointName.Trim = "CENTRE-POINT" Then
                Return ocnfPts
            End If
        Next
        If CNFPoints.Count > 0 Then
            Return CNFPoints(0)
        Else
            Return New CNFPoint("EMPTY", 64, 64, 64)
        End If
    End Function
    Public Function cnfGetPoints()
        Dim sOut As String = ""
        For Each ocnfPts As CNFPoint In CNFPoints
            ' Each point becomes the first letter of its name, its original coordinates, then its
            ' moved coordinates, for example "E(1,2,3) (4,5,6) ". The result therefore ends with a
            ' space.
            sOut &= ocnfPts.PointName.Substring(0, 1) & "(" & ocnfPts.X & "," & ocnfPts.Y & "," & ocnfPts.Z & ") " &
                                                 "(" & ocnfPts.MovedX & "," & ocnfPts.MovedY & "," & ocnfPts.MovedZ & ") "
        Next
        Return sOut
    End Function
    Friend Function Split() As List(Of CodeBase.CNFObject)
        Dim olist As New List(Of CNFObject)
        Return olist
    End Function
End Class
