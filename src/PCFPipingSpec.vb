''' <summary>
''' A piping specification named by the PIPING-SPEC lines of a PCF import: for each nominal size
''' the outer diameter and wall thickness (-1 where unknown, in DiameterUnits), and the roughness
''' given to pipes of this spec.
''' </summary>
Class PCFPipingSpec
    Friend Property Name As String
    ''' <summary>
    ''' Nominal size to (outer diameter, wall thickness). -1 marks a missing value.
    ''' </summary>
    Friend Property SizingDict As New Dictionary(Of Double, Tuple(Of Single, Single))
    Friend Property DiameterUnits As String = ""
    Friend Property RoughnessVal As Double = 0
    Friend Property RoughnessType As Integer = 0
    Friend Property RoughnessUnits As String = ""

    Sub New(ByVal specName As String)
        Name = specName
    End Sub

    ''' <summary>
    ''' Outer diameter less twice the wall thickness for the nominal size. Without a wall
    ''' thickness the outer diameter is returned; -1 when the size or its outer diameter is
    ''' unknown.
    ''' </summary>
    Friend Function GetInnerDiameterForNominalSize(ByVal nominalSize As Double) As Single
        If Not SizingDict.ContainsKey(nominalSize) Then Return -1
        Dim sizes As Tuple(Of Single, Single) = SizingDict(nominalSize)
        If sizes.Item1 = -1 Then Return -1
        If sizes.Item2 = -1 Then Return sizes.Item1
        Return sizes.Item1 - 2 * sizes.Item2
    End Function
End Class
