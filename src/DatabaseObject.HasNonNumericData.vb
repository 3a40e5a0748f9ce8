Option Strict Off
Option Explicit On

Partial Friend Class DatabaseObject

    Private mvarHasNonNumericData(dbFieldTypes.dbFieldLastField) As Integer

    ''' <summary>
    ''' Per-section flag, indexed like DBField, telling whether the section holds a field with no
    ''' numeric value: 1 when it does and the value is still to be assigned, -1 once it has been
    ''' dealt with, 0 when not known. Out-of-range reads return 0 and writes are ignored.
    ''' </summary>
    Friend Property HasNonNumericData(ByVal Index As Integer) As Integer
        Get
            If Index > 0 And Index <= dbFieldTypes.dbFieldLastField Then
                HasNonNumericData = mvarHasNonNumericData(Index)
            Else
                HasNonNumericData = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            If Index > 0 And Index <= dbFieldTypes.dbFieldLastField Then
                mvarHasNonNumericData(Index) = Value
            End If
        End Set
    End Property

End Class
