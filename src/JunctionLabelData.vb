''' <summary>
''' Holds one junction's index and the x value, series index and point index used to place its
''' label, plus a Visible flag that starts True. It also offers a reflection-based compare of two
''' objects, property by property.
''' </summary>
Class JunctionLabelData

    Friend Property JctIndex() As Integer
    Friend Property XValue() As Single
    Friend Property XSeriesPointIndex() As Integer
    Friend Property XSeriesIndex() As Integer
    Friend Property Visible() As Boolean = True
    Sub New(ByVal JctIdx As String, XVal As Single, XSeriesPlotIdx As Integer, XSeriesIdx As Integer)

        ' JctIdx arrives as a string and is converted implicitly to Integer, so text that is not a
        ' whole number raises a conversion exception.
        JctIndex = JctIdx
        XValue = XVal
        XSeriesPointIndex = XSeriesPlotIdx
        XSeriesIndex = XSeriesIdx

    End Sub

    ''' <summary>
    ''' Returns True only when both runtime types match and every instance property read by reflection
    ''' compares equal. Different types, or only one argument being Nothing, give False.
    ''' </summary>
    Public Function compare(ByVal obj1 As Object, ByVal obj2 As Object) As Boolean
        Dim objType1 As String = ""
        Dim objType2 As String = ""

        If obj1 IsNot Nothing Then
            objType1 = obj1.GetType().ToString
        End If

        If obj2 IsNot Nothing Then
            objType2 = obj2.GetType().ToString
        End If

        Dim isequal As Boolean = True

        If objType1 = objType2 Then
            ' When both arguments are Nothing, their type names are both empty and match, so the
            ' method returns True here.
            If obj1 Is Nothing Then Return True
            ' NonPublic is included so Friend properties such as JctIndex and Visible take part;
            ' two labels that differ only in Visible compare False.
            Dim propInfo = obj1.GetType().GetProperties(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
            For Each pi As System.Reflection.PropertyInfo In propInfo
                Dim value1 = pi.GetValue(obj1, Nothing)
                Dim value2 = pi.GetValue(obj2, Nothing)

                ' The first property that differs ends the loop.
                If value1 <> value2 Then
                    isequal = False
                    Exit For
                End If
            Next
        Else
            isequal = False
        End If

        Return isequal
    End Function

End Class
