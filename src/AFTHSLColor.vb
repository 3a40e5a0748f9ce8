''' <summary>
''' Colour held as hue, saturation and luminosity on the 0..240 scale of the Windows colour
''' dialog (hue 0 is red, 80 green, 160 blue). Converts both ways with System.Drawing.Color, so
''' it can be passed to ColorTranslator and used wherever a Color is expected. It is a class, so
''' colour-map code copies it with CopyMeFrom before changing it.
''' </summary>
Public Class AFTHSLColor

    Private Const Scale As Double = 240.0

    Private mHue As Double = 0
    Private mSaturation As Double = 0
    Private mLuminosity As Double = 0

    Public Sub New()
    End Sub

    Public Sub New(ByVal hue As Double, ByVal saturation As Double, ByVal luminosity As Double)
        Me.Hue = hue
        Me.Saturation = saturation
        Me.Luminosity = luminosity
    End Sub

    Public Sub New(ByVal c As Color)
        SetRGB(c.R, c.G, c.B)
    End Sub

    ''' <summary>
    ''' Hue, 0..240. Values outside wrap round the colour circle, e.g. 250 becomes 10.
    ''' </summary>
    Public Property Hue As Double
        Get
            Return mHue
        End Get
        Set(value As Double)
            Dim h As Double = value Mod Scale
            If h < 0 Then h += Scale
            mHue = h
        End Set
    End Property

    ''' <summary>
    ''' Saturation, 0..240 (clamped).
    ''' </summary>
    Public Property Saturation As Double
        Get
            Return mSaturation
        End Get
        Set(value As Double)
            mSaturation = Math.Max(0, Math.Min(Scale, value))
        End Set
    End Property

    ''' <summary>
    ''' Luminosity, 0..240 (clamped).
    ''' </summary>
    Public Property Luminosity As Double
        Get
            Return mLuminosity
        End Get
        Set(value As Double)
            mLuminosity = Math.Max(0, Math.Min(Scale, value))
        End Set
    End Property

    ''' <summary>
    ''' Takes hue, saturation and luminosity from another colour, so this object becomes an
    ''' independent copy of it.
    ''' </summary>
    Public Sub CopyMeFrom(ByVal other As AFTHSLColor)
        If other Is Nothing Then Return
        mHue = other.mHue
        mSaturation = other.mSaturation
        mLuminosity = other.mLuminosity
    End Sub

    ''' <summary>
    ''' The colour as RGB.
    ''' </summary>
    Public ReadOnly Property Color As Color
        Get
            Dim h As Double = mHue / Scale
            Dim s As Double = mSaturation / Scale
            Dim l As Double = mLuminosity / Scale
            Dim r, g, b As Double
            If s = 0 Then
                r = l : g = l : b = l
            Else
                Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s)
                Dim p As Double = 2 * l - q
                r = HueToRGB(p, q, h + 1.0 / 3.0)
                g = HueToRGB(p, q, h)
                b = HueToRGB(p, q, h - 1.0 / 3.0)
            End If
            Return Drawing.Color.FromArgb(ToByte(r), ToByte(g), ToByte(b))
        End Get
    End Property

    Private Shared Function ToByte(ByVal v As Double) As Integer
        Return CInt(Math.Max(0, Math.Min(255, Math.Round(v * 255))))
    End Function

    Private Shared Function HueToRGB(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Double
        If t < 0 Then t += 1
        If t > 1 Then t -= 1
        If t < 1.0 / 6.0 Then Return p + (q - p) * 6 * t
        If t < 0.5 Then Return q
        If t < 2.0 / 3.0 Then Return p + (q - p) * (2.0 / 3.0 - t) * 6
        Return p
    End Function

    Private Sub SetRGB(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer)
        Dim r As Double = red / 255.0
        Dim g As Double = green / 255.0
        Dim b As Double = blue / 255.0
        Dim max As Double = Math.Max(r, Math.Max(g, b))
        Dim min As Double = Math.Min(r, Math.Min(g, b))
        Dim l As Double = (max + min) / 2
        Dim h As Double = 0
        Dim s As Double = 0
        If max <> min Then
            Dim d As Double = max - min
            s = If(l > 0.5, d / (2 - max - min), d / (max + min))
            If max = r Then
                h = (g - b) / d + If(g < b, 6, 0)
            ElseIf max = g Then
                h = (b - r) / d + 2
            Else
                h = (r - g) / d + 4
            End If
            h /= 6
        End If
        mHue = h * Scale
        mSaturation = s * Scale
        mLuminosity = l * Scale
    End Sub

    Public Shared Widening Operator CType(ByVal c As AFTHSLColor) As Color
        If c Is Nothing Then Return Drawing.Color.Empty
        Return c.Color
    End Operator

    Public Shared Widening Operator CType(ByVal c As Color) As AFTHSLColor
        Return New AFTHSLColor(c)
    End Operator

End Class
