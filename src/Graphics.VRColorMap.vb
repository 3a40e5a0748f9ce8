Partial Module Graphics

    ''' <summary>
    ''' Colour the Visual Report colour map gives pipe PipeIndex at TimeStep (-1 for the steady
    ''' or current values). The value of the colour map parameter (VRColorMapParam of the current
    ''' image, in VRColorMapUnits, made positive when VRColorMapAbs is set) is tested against the
    ''' conditions 1 to VRColorMaps in order; they are stored sorted by value descending, so the
    ''' first one met gives the colour. Operators are 0 "&lt;", 1 "&lt;=", 2 "=", 3 "&gt;=" and
    ''' 4 "&gt;". A value met by no condition, a flag value or an image without a colour map gives
    ''' the workspace pipe colour.
    ''' </summary>
    Friend Function GetColorMapColor(ByVal PipeIndex As Integer, ByVal TimeStep As Integer) As Color

        If EXE_Mode Then On Error Resume Next

        Dim Image As Integer = VisualOutput.CurrentVRImage
        GetColorMapColor = ComponentData.WorkspacePref.PipeColor
        If PipeIndex < 1 Or PipeIndex > MaxPipeIndex Then Exit Function
        If VisualOutput.VRColorMaps(Image) <= 0 Then Exit Function

        Dim Values(MaxPipeIndex) As Double
        Dim ParamID As Integer = VisualOutput.VRColorMapParam(Image)
        Dim Units As String = VisualOutput.VRColorMapUnits(Image)
        ' Image 0 is the input image, whose values are the pipes' input data.
        GetPipeOutputVars(Values, ParamID, Units, PipeIndex, Image = 0, True, TimeStep, False)
        Dim Value As Double = Values(PipeIndex)
        If Value <= GetSpecialOutputFlags(0, True) Then Exit Function
        If VisualOutput.VRColorMapAbs(Image) <> 0 Then Value = Math.Abs(Value)

        For MapIndex As Integer = 1 To VisualOutput.VRColorMaps(Image)
            Dim Limit As Double = VisualOutput.VRColorMapValue(Image, MapIndex)
            Dim Met As Boolean
            Select Case VisualOutput.VRColorMapOper(Image, MapIndex)
                Case 0 : Met = Value < Limit
                Case 1 : Met = Value <= Limit
                Case 2 : Met = Value = Limit
                Case 3 : Met = Value >= Limit
                Case 4 : Met = Value > Limit
                Case Else : Met = False
            End Select
            If Met Then Return ColorTranslator.FromOle(VisualOutput.VRColorMapColor(Image, MapIndex))
        Next MapIndex

    End Function

    ''' <summary>
    ''' Colour map colour for a pipe (IsPipe True) or a junction label at the current values. The
    ''' colour map is set on a pipe parameter, so a junction takes the colour of the pipe connected
    ''' at its first connection; a junction with no connected pipe gets the workspace junction
    ''' label colour.
    ''' </summary>
    Friend Function GetColorMapColor(ByVal ObjIndex As Integer, ByVal IsPipe As Boolean) As Color
        If IsPipe Then Return GetColorMapColor(ObjIndex, -1)
        Return GetColorMapColor(ObjIndex)
    End Function

    ''' <summary>
    ''' Colour map colour of junction JctIndex's label: see GetColorMapColor(ObjIndex, IsPipe).
    ''' </summary>
    Friend Function GetColorMapColor(ByVal JctIndex As Integer) As Color
        If EXE_Mode Then On Error Resume Next
        GetColorMapColor = ComponentData.WorkspacePref.JctLabelColor
        If JctIndex < 1 Or JctIndex > MaxJctIndex Then Exit Function
        Dim PipeIndex As Integer = Math.Abs(JctObj(JctIndex).PipeIndex(1))
        If PipeIndex > 0 Then GetColorMapColor = GetColorMapColor(PipeIndex, -1)
    End Function

End Module
