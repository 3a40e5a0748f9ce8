Partial Module Graphics

    ''' <summary>
    ''' Rebuilds the Visual Report legend for the current image: the colour map's pipe parameter
    ''' and units, then one line per colour with its operator and value, drawn at the legend's
    ''' saved place in the legend font. Without a colour map the legend is left empty.
    ''' </summary>
    Friend Sub PlaceVRLegendTextOnDiagram()
        If EXE_Mode Then On Error Resume Next
        Dim Legend As GoAFTLegend = FORMVisual.PIC_Legend
        Dim TextPadding As New Padding(8, 4, 8, 4)
        Dim img As Integer = VisualOutput.CurrentVRImage
        Dim i As Integer

        Legend.ClearText()
        If VisualOutput.VRColorMaps(img) > 0 Then
            Legend.AddText(ComponentData.PipeOutputParams(VisualOutput.VRColorMapParam(img)).OutputCtrlName, VisualOutput.LegendFont, True, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, TextPadding)
            If CommonStrings.UnitsExist(VisualOutput.VRColorMapUnits(img)) Then
                Legend.AddText("(" & VisualOutput.VRColorMapUnits(img) & ")", VisualOutput.LegendFont, False, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, TextPadding)
            End If
            For i = 1 To VisualOutput.VRColorMaps(img)
                Legend.AddText(ColorMapInfo.OperatorText(CType(VisualOutput.VRColorMapOper(img, i), ColorMapInfo.Operators)) & " " & CStr(VisualOutput.VRColorMapValue(img, i)),
                               VisualOutput.LegendFont, False, ContentAlignment.MiddleLeft, Color.Black, ColorTranslator.FromOle(VisualOutput.VRColorMapColor(img, i)), TextPadding)
            Next i
        End If
        Legend.Left = VisualOutput.VRLegendX
        Legend.Top = VisualOutput.VRLegendY
    End Sub
End Module
