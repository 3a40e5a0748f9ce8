''' <summary>
''' Records a region of the screen as numbered PNG frames (frame00001.png, ...) in the
''' RENVEVIAMovie folder under the user's temporary folder, at FramesPerSecond until RecordStop.
''' </summary>
Friend Class RENVEVIAScreenRecorder

    Friend Property FramesPerSecond As Integer = 10

    Private WithEvents FrameTimer As Timer
    Private Region As Rectangle
    Private CaptureCursor As Boolean
    Private FrameCount As Integer = 0

    ''' <summary>
    ''' Folder the frames are written to.
    ''' </summary>
    Friend ReadOnly Property FrameFolder As String
        Get
            Return IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "RENVEVIAMovie")
        End Get
    End Property

    ''' <summary>
    ''' Number of frames written since the last RecordStart.
    ''' </summary>
    Friend ReadOnly Property FramesRecorded As Integer
        Get
            Return FrameCount
        End Get
    End Property

    ''' <summary>
    ''' Starts capturing the screen rectangle (screen coordinates). WithCursor draws the mouse
    ''' cursor into each frame. Returns False when the rectangle is empty or the folder cannot be
    ''' made.
    ''' </summary>
    Friend Function RecordStart(ByVal ScreenRegion As Rectangle, ByVal WithCursor As Boolean) As Boolean
        RecordStop()
        If ScreenRegion.Width <= 0 OrElse ScreenRegion.Height <= 0 Then Return False
        Try
            IO.Directory.CreateDirectory(FrameFolder)
        Catch ex As IO.IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
        Region = ScreenRegion
        CaptureCursor = WithCursor
        FrameCount = 0
        FrameTimer = New Timer With {.Interval = Math.Max(1, 1000 \ Math.Max(1, FramesPerSecond))}
        FrameTimer.Start()
        CaptureFrame()
        Return True
    End Function

    ''' <summary>
    ''' Stops capturing; frames already written stay in the folder.
    ''' </summary>
    Friend Sub RecordStop()
        If FrameTimer IsNot Nothing Then
            FrameTimer.Stop()
            FrameTimer.Dispose()
            FrameTimer = Nothing
        End If
    End Sub

    Private Sub FrameTimer_Tick(sender As Object, e As EventArgs) Handles FrameTimer.Tick
        CaptureFrame()
    End Sub

    Private Sub CaptureFrame()
        Using bmp As New Bitmap(Region.Width, Region.Height)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                g.CopyFromScreen(Region.Location, Point.Empty, Region.Size)
                If CaptureCursor AndAlso Cursor.Current IsNot Nothing Then
                    Dim p As Point = Cursor.Position
                    Cursor.Current.Draw(g, New Rectangle(p.X - Region.X, p.Y - Region.Y, Cursor.Current.Size.Width, Cursor.Current.Size.Height))
                End If
            End Using
            FrameCount += 1
            bmp.Save(IO.Path.Combine(FrameFolder, "frame" & FrameCount.ToString("00000") & ".png"), Imaging.ImageFormat.Png)
        End Using
    End Sub

End Class
