Partial Module Optimization_Mod

    ' Zero-based copies of the one-based optimizer arrays, handed to the optimization library,
    ' which indexes from 0.
    Private DesignVariableValue_Base0() As Double
    Private ConstraintValue_Base0() As Double
    Private WK_Base0() As Double
    Private IWK_Base0() As Integer
    Private GSAV_Base0() As Double
    Private DISCRT_Base0() As Double
    Private IDISCR_Base0() As Integer

    ''' <summary>
    ''' With ToBase0, copies elements 1 to Count of the one-based array into elements 0 to
    ''' Count - 1 of the zero-based array (made large enough); otherwise copies them back. A Count
    ''' of 0 means every element of the one-based array from 1 on.
    ''' </summary>
    Friend Sub ShiftArrayBase(Of T)(ByRef Base1() As T, ByRef Base0() As T, ByVal ToBase0 As Boolean, ByVal Count As Integer)
        If Base1 Is Nothing Then Exit Sub
        Dim n As Integer = If(Count > 0, Count, Base1.Length - 1)
        n = Math.Min(n, Base1.Length - 1)
        If ToBase0 Then
            If Base0 Is Nothing OrElse Base0.Length < Math.Max(1, n) Then ReDim Base0(Math.Max(0, n - 1))
            For i As Integer = 1 To n
                Base0(i - 1) = Base1(i)
            Next
        Else
            If Base0 Is Nothing Then Exit Sub
            For i As Integer = 1 To Math.Min(n, Base0.Length)
                Base1(i) = Base0(i - 1)
            Next
        End If
    End Sub

End Module
