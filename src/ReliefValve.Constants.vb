Partial Friend Class ReliefValve

    ' Literal defaults of optional parameters.
    Private Const FALSE_ As Boolean = False
    Private Const ZERO_ As Single = 0

End Class
