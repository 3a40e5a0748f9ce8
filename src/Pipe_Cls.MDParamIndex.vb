' Finds a value's 1-based position in the MD parameter list, returning 0 when absent.
Imports System.Math
Imports DevExpress.XtraEditors.TextEdit
Imports System.Drawing.Design
Imports DevExpress.XtraEditors.Filtering.Templates
Imports System.Web.UI
Imports MatlabFile.Matlab


Partial Friend Class Pipe_Cls

    Friend Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode = True Then On Error Resume Next
        Dim xi As Integer
        MDParamIndex = 0
        For xi = 1 To mvarNumMDParameters
            ' The first match wins, so duplicates yield the lowest index; zero parameters leaves
            ' 0.
            If mvarMDParameters(xi) = Param Then
                MDParamIndex = xi
                Exit For
            End If
        Next
    End Function

End Class
