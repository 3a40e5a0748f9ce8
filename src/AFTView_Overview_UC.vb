' Hosts an overview map of whichever main diagram is active, plus a trackbar and a zoom-to-fit
' button that set the map's own scale. Releasing the mouse on the map refreshes the active
' diagram, either the visual report or the workspace, and shows that diagram's scale as a percent
' in the menu zoom box. The trackbar, the wheel handler and ZoomToFit all keep the map scale and
' the trackbar value in step as percentages. AFTViewMap clamps any scale given to a GoOverview to
' between 1e-9 and 10.
Imports Northwoods.Go

Friend Class AFTView_Overview_UC

    Public Sub OVSelected(sender As Object, e As MouseEventArgs) Handles DiagramMap.MouseUp
        Dim d As AFTDiagram

        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
            d = FORMVisual.DiagramVR
        Else
            d = FORMWorkspace.DiagramWS
        End If

        ' A drag on the overview can move the main view, so the diagram is redrawn before its
        ' scale is read; for example, DocScale 0.756 rounds to 76 and shows "76%".
        d.Refresh()
        FORMMenus.TB_ZOOMWS.Text = CStr(CType(d.DocScale * 100, Integer)) & "%"
    End Sub

    '------------------------------------------------------------------------------------
    '   WrkspaceOV_BackColorChanged     ' 07.21.09
    '------------------------------------------------------------------------------------
    Private Sub WrkspaceOV_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        ' The control's new back colour is not used; these child controls always get the MDI light
        ' colour.
        AftPanel1.GradientButtonHoverDark = FORMMDI.MDIBackColorLight
        AftPanel1.GradientButtonHoverLight = FORMMDI.MDIBackColorLight
        AftTrackBar1.BackColor = FORMMDI.MDIBackColorLight
        btnZoomToFit.BackColor = FORMMDI.MDIBackColorLight
    End Sub

    '------------------------------------------------------------------------------------
    '   WrkspaceOV_Load         ' 04.21.08
    '   10.03.12: Modified to set the .ColorElapsed... to SystemColors.ControlDark
    '------------------------------------------------------------------------------------
    Private Sub WrkspaceOV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SetFonts(Me)
        AftTrackBar1.ColorElapsedInner = SystemColors.ControlDark
        AftTrackBar1.ColorElapsedOuter = SystemColors.ControlDark
        ' The icon is built from a temporary copy of the resource bitmap, and the copy is disposed
        ' once the icon exists.
        Using iconCopy As New Bitmap(My.Resources.aft16_Window_Details)
            Me.Icon = IconFromBitmap(iconCopy)
        End Using
    End Sub

    Private Sub btnZoomToFit_Click(sender As Object, e As EventArgs) Handles btnZoomToFit.Click
        ZoomToFit()
    End Sub

    Friend Sub ZoomToFit()
        Try
            Dim i As Integer
            ' The fit is applied twice, with pending window messages handled between the passes,
            ' and each pass copies the resulting scale to the trackbar. Any exception ends the
            ' loop without being reported.
            For i = 0 To 1
                DiagramMap.RescaleToFit()
                Dim myScale As Integer = CInt(DiagramMap.DocScale * 100)
                AftTrackBar1.Value = myScale
                Application.DoEvents()
            Next
        Catch ex As Exception
        End Try
    End Sub
    '------------------------------------------------------------------------------------
    '   TrackBarZoom_Scroll
    '    http://www.codeproject.com/KB/cpp/download-zoom-applications.aspx
    '   4/11/13: Added RescaleToFit for TrackBar.Value=1
    '------------------------------------------------------------------------------------
    Private Sub TrackBarZoom_Scroll(sender As Object, e As EventArgs) Handles AftTrackBar1.Scroll
        ' Trackbar value 1 means fit; any other value is a percent, so 150 gives DocScale 1.5.
        If AftTrackBar1.Value = 1 Then
            ' Rescale to Fit
            Call ZoomToFit()
        Else
            DiagramMap.DocScale = CSng(0.01 * AftTrackBar1.Value)
        End If

    End Sub
    '------------------------------------------------------------------------------------
    '   WrkspaceOV_Resize     ' 04.18.10
    '------------------------------------------------------------------------------------
    Private Sub WrkspaceOV_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' 1/28/2010: allows something to obscure the gear-teeth
        ' at the top of the form...
        GroupControl1.Top = -1
        GroupControl1.Left = -1
        ' The group control sits 1 pixel up and left and is 2 pixels larger than Panel1, so its
        ' border falls just outside the panel on every side.
        GroupControl1.Width = Panel1.Width + 2
        GroupControl1.Height = Panel1.Height + 2
    End Sub

    Private Sub DiagramMap_MouseWheel(sender As Object, e As MouseEventArgs) Handles DiagramMap.MouseWheel

        ' Wheel zoom applies only when no mouse button is held.
        If e.Button = MouseButtons.None Then

            Dim gie As GoInputEventArgs = DiagramMap.LastInput
            Dim olddocp As PointF = DiagramMap.DocPosition
            ' One wheel notch has a delta of 120, giving a factor of 1 + 120/2400 = 1.05; a notch
            ' the other way gives 0.95. The cap here is 2, below the map's own limit of 10.
            Dim newscale As Single = DiagramMap.DocScale * (1.0F + gie.Delta / 2400.0F)
            If newscale > 2 Then newscale = 2
            If newscale < 1.0E-09 Then newscale = 1.0E-09F
            DiagramMap.DocScale = newscale
            ' After rescaling, the point under the cursor has moved, so DocPosition is shifted by
            ' old minus new to keep that point fixed under the cursor.
            Dim diff As PointF = DiagramMap.ConvertViewToDoc(gie.ViewPoint)
            DiagramMap.DocPosition = New PointF(olddocp.X + gie.DocPoint.X - diff.X, olddocp.Y + gie.DocPoint.Y - diff.Y)

            Dim myScale As Integer = CInt(DiagramMap.DocScale * 100)
            AftTrackBar1.Value = myScale

        End If
    End Sub

End Class

Class AFTViewMap
    Inherits GoOverview

    ''' <summary>
    ''' Any requested scale is held within 1e-9 to 10; for example, 12 becomes 10.
    ''' </summary>
    Public Overrides Function LimitDocScale(s As Single) As Single
        ' Do not modify or change:
        If s > 10 Then Return 10
        If s < 1.0E-09 Then Return 1.0E-09F
        Return s
    End Function

End Class
