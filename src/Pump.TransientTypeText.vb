' Adds to the Pump partial class one public, parameterless function that returns a String.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Numerics

Partial Friend Class Pump


    ''' <summary>
    ''' The body has no statements, so the function returns Nothing, the String default.
    ''' </summary>
    Public Function GetTransientTypeText() As String

    End Function

End Class
