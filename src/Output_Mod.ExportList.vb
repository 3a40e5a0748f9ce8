' Writes each non-empty ListBox item as its own line to an open file, wrapped in the given quote
' string.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports System.Linq
Imports System.Numerics
Imports System.IO.Compression
Imports System.Text.Json

Partial Module Output_Mod

    ''' <summary>
    ''' FileNum must already be opened for output, because PrintLine writes to it directly.
    ''' </summary>
    Private Sub ExportList(ByRef FileNum As Integer, ByRef List1 As ListBox, ByVal Separator As String, ByVal Quote As String)

        Dim I As Integer
        With List1
            For I = 0 To .Items.Count - 1
                ' Empty items produce no line, so blank entries leave no gaps in the output.
                If Not String.IsNullOrEmpty(List1.Items.Item(I)) Then PrintLine(FileNum, Quote & List1.Items.Item(I) & Quote)
            Next I
        End With

    End Sub

End Module
