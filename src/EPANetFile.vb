Imports CodeBase.Common
Imports CodeBase.SpatialConversions
Partial Friend Class EPANetFile
    ''' <summary>
    ''' Must be implemented to handle the cancel possibility during a file control
    ''' </summary>
    ''' <remarks></remarks>
    Public Property cancel As Boolean

#Region "New"

    Sub New(path As String)
        Me.cancel = False
        Me.Errortext = ""

        'Open the file to be imported
        Dim lines As Integer
        Dim fid As Integer = FreeFile()
        Try
            lines = System.IO.File.ReadAllLines(path).Length
            FileOpen(fid, path, OpenMode.Input)
        Catch ex As Exception
            ShowMessage("Import Error: the chosen file does not exist.", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Return
        End Try

        Me.Import(fid, path, lines)

        FileClose(fid)

    End Sub
    Public Sub ShowProgress(msg As String, ByRef count As Integer, Optional total As Integer = 0)
        ' An empty message clears the status bar and leaves count unchanged.
        If msg = "" Then
            FORMMDI.displayStatus("")
            Exit Sub
        End If
        ' The status bar updates only when count is a multiple of 100 (0, 100, 200…), but count
        ' still advances on every call through ByRef.
        If count Mod 100 = 0 Then
            ' A total of zero shows the running count alone, without "of total".
            If total = 0 Then
                FORMMDI.displayStatus(msg & " " & count)
            Else
                FORMMDI.displayStatus(msg & " " & count & " of " & total)
            End If
        End If
        count = count + 1
    End Sub

#End Region

    'Error text
    Friend Property Errortext As String

    'Object to store some information about the EPANet input data so that it can be accessed by a client
    Friend Property EPAInfo As EPA_Info


End Class
