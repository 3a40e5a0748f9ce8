Namespace CompareTools
    Partial Public Class Compare_Export
        Public NotInheritable Class CompareExport
            Private Sub New()
            End Sub

            ''' <summary>
            ''' Adds parameter Uid (ID ColNum, header text, value type, shown flag and units) to
            ''' Params unless it is already there, so the caller can fill Params(Uid).Data.
            ''' ProblemID names the model run the parameter belongs to; the parameter itself does
            ''' not store it.
            ''' </summary>
            Public Shared Sub CreateParameter(ByVal Params As Dictionary(Of String, Model.Parameter), ByVal ProblemID As Integer,
                                              ByVal Uid As String, ByVal ColNum As Integer, ByVal Header As String,
                                              ByVal ValueType As String, ByVal Displayed As Boolean, ByVal Units As String)
                If Not Params.ContainsKey(Uid) Then
                    Params.Add(Uid, New Model.Parameter(ColNum, Header, ValueType, Displayed, Units))
                End If
            End Sub
        End Class
    End Class
End Namespace
