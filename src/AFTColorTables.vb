''' <summary>
''' Tool strip colour tables built from a small palette: light, medium and dark background
''' tones, a border colour, and the hover and pressed highlight colours. Gradients run from the
''' light to the medium tone; separators, grips and borders use the dark tone and the border.
''' </summary>
Friend Class AFTColorTableScheme
    Inherits System.Windows.Forms.ProfessionalColorTable

    ''' <summary>
    ''' The palette, in the constructor's order: each override below returns one of these six, and
    ''' colours not overridden come from the base table.
    ''' </summary>
    Private ReadOnly Light, Medium, Dark, Border, Hover, Pressed As Color

    Friend Sub New(ByVal light As Color, ByVal medium As Color, ByVal dark As Color, ByVal border As Color, ByVal hover As Color, ByVal pressed As Color)
        Me.Light = light
        Me.Medium = medium
        Me.Dark = dark
        Me.Border = border
        Me.Hover = hover
        Me.Pressed = pressed
        ' With this off, the base table gives its own professional colours, not system colours,
        ' for the colours not overridden here.
        UseSystemColors = False
    End Sub

    Public Overrides ReadOnly Property ToolStripGradientBegin As Color
        Get
            Return Light
        End Get
    End Property
    ''' <summary>
    ''' Begin and middle are both Light, so the strip stays light over its first part and only
    ''' blends to Medium toward the end.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripGradientMiddle As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripGradientEnd As Color
        Get
            Return Medium
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripBorder As Color
        Get
            Return Border
        End Get
    End Property
    ''' <summary>
    ''' Drop-downs get a flat Light background with no gradient.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripDropDownBackground As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin As Color
        Get
            Return Light
        End Get
    End Property
    ''' <summary>
    ''' Content panels, panels, menu strips and status strips all use the same Light to Medium
    ''' gradient, so docked areas match the strips on them.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd As Color
        Get
            Return Medium
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripPanelGradientBegin As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripPanelGradientEnd As Color
        Get
            Return Medium
        End Get
    End Property
    Public Overrides ReadOnly Property MenuStripGradientBegin As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property MenuStripGradientEnd As Color
        Get
            Return Medium
        End Get
    End Property
    ''' <summary>
    ''' Menus, menu items, selected buttons and the strip itself share one Border colour.
    ''' </summary>
    Public Overrides ReadOnly Property MenuBorder As Color
        Get
            Return Border
        End Get
    End Property
    Public Overrides ReadOnly Property MenuItemBorder As Color
        Get
            Return Border
        End Get
    End Property
    ''' <summary>
    ''' The flat selection colour and both ends of the selected gradient are all Hover, so the
    ''' highlight looks flat whichever the renderer paints.
    ''' </summary>
    Public Overrides ReadOnly Property MenuItemSelected As Color
        Get
            Return Hover
        End Get
    End Property
    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As Color
        Get
            Return Hover
        End Get
    End Property
    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As Color
        Get
            Return Hover
        End Get
    End Property
    ''' <summary>
    ''' Pressed menu items are likewise a flat Pressed.
    ''' </summary>
    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As Color
        Get
            Return Pressed
        End Get
    End Property
    ''' <summary>
    ''' The image margin beside menu items repeats the strip's Light, Light, Medium blend.
    ''' </summary>
    Public Overrides ReadOnly Property ImageMarginGradientBegin As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property ImageMarginGradientMiddle As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property ImageMarginGradientEnd As Color
        Get
            Return Medium
        End Get
    End Property
    ''' <summary>
    ''' Buttons under the mouse use the same flat Hover as menu items, with all three stops and the
    ''' highlight equal.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonSelectedHighlight As Color
        Get
            Return Hover
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonSelectedGradientBegin As Color
        Get
            Return Hover
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As Color
        Get
            Return Hover
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonSelectedGradientEnd As Color
        Get
            Return Hover
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonSelectedBorder As Color
        Get
            Return Border
        End Get
    End Property
    ''' <summary>
    ''' Pressed and checked buttons share the Pressed colour, so a checked button looks the same as
    ''' one held down.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonPressedHighlight As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonPressedGradientBegin As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonPressedGradientMiddle As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonPressedGradientEnd As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonCheckedHighlight As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonCheckedGradientBegin As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonCheckedGradientMiddle As Color
        Get
            Return Pressed
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonCheckedGradientEnd As Color
        Get
            Return Pressed
        End Get
    End Property
    ''' <summary>
    ''' Separators and grips pair a Dark line with a Light one, drawn side by side.
    ''' </summary>
    Public Overrides ReadOnly Property SeparatorDark As Color
        Get
            Return Dark
        End Get
    End Property
    Public Overrides ReadOnly Property SeparatorLight As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property GripDark As Color
        Get
            Return Dark
        End Get
    End Property
    Public Overrides ReadOnly Property GripLight As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property StatusStripGradientBegin As Color
        Get
            Return Light
        End Get
    End Property
    Public Overrides ReadOnly Property StatusStripGradientEnd As Color
        Get
            Return Medium
        End Get
    End Property
    ''' <summary>
    ''' The overflow button runs from Medium to Dark, so it ends darker than the strip around it.
    ''' </summary>
    Public Overrides ReadOnly Property OverflowButtonGradientBegin As Color
        Get
            Return Medium
        End Get
    End Property
    Public Overrides ReadOnly Property OverflowButtonGradientMiddle As Color
        Get
            Return Medium
        End Get
    End Property
    Public Overrides ReadOnly Property OverflowButtonGradientEnd As Color
        Get
            Return Dark
        End Get
    End Property
End Class

''' <summary>Black scheme of the 2007 and 2010 black renderers.</summary>
Friend Class AFTColorTableBlack
    Inherits AFTColorTableScheme
    Friend Sub New()
        ' In this scheme the Light tone, grey 83, is still darker than most schemes' Dark, so
        ' gradients run from grey 83 to 58, with warm yellow hover and orange pressed colours.
        MyBase.New(Color.FromArgb(83, 83, 83), Color.FromArgb(58, 58, 58), Color.FromArgb(30, 30, 30), Color.FromArgb(76, 76, 76),
                   Color.FromArgb(255, 218, 120), Color.FromArgb(251, 171, 90))
    End Sub
End Class

''' <summary>Silver scheme of the 2007 and 2010 silver renderers.</summary>
Friend Class AFTColorTableSilver
    Inherits AFTColorTableScheme
    Friend Sub New()
        ' Nearly white to mid grey, with greys for Dark and Border; it reuses the 2007 blue
        ' scheme's hover colour.
        MyBase.New(Color.FromArgb(243, 244, 247), Color.FromArgb(208, 212, 221), Color.FromArgb(150, 156, 166), Color.FromArgb(165, 172, 181),
                   Color.FromArgb(255, 231, 162), Color.FromArgb(251, 190, 110))
    End Sub
End Class

''' <summary>Dark scheme of the dark renderer.</summary>
Friend Class AFTColorTableDark
    Inherits AFTColorTableScheme
    Friend Sub New()
        ' Light and Medium differ by only a few steps, so gradients look almost flat. Hover is a
        ' grey only a little lighter than the background, and Pressed is a strong blue, unlike the
        ' warm highlights of the other schemes.
        MyBase.New(Color.FromArgb(45, 45, 48), Color.FromArgb(37, 37, 38), Color.FromArgb(20, 20, 20), Color.FromArgb(63, 63, 70),
                   Color.FromArgb(62, 62, 64), Color.FromArgb(0, 122, 204))
    End Sub
End Class

''' <summary>Blue scheme of the 2003 blue renderer.</summary>
Friend Class AFTColorTableOffice2003Blue
    Inherits AFTColorTableScheme
    Friend Sub New()
        ' The Border, a deep blue (0, 45, 150), is darker than this scheme's Dark tone, so edges
        ' stand out.
        MyBase.New(Color.FromArgb(227, 239, 255), Color.FromArgb(158, 190, 245), Color.FromArgb(59, 97, 156), Color.FromArgb(0, 45, 150),
                   Color.FromArgb(255, 238, 194), Color.FromArgb(254, 128, 62))
    End Sub
End Class

''' <summary>Blue scheme of the 2007 blue renderer.</summary>
Friend Class AFTColorTableOffice2007Blue
    Inherits AFTColorTableScheme
    Friend Sub New()
        ' Shares its Light tone with the 2003 blue scheme and its Pressed colour with the black
        ' scheme, but has a paler Medium.
        MyBase.New(Color.FromArgb(227, 239, 255), Color.FromArgb(191, 219, 255), Color.FromArgb(101, 147, 207), Color.FromArgb(111, 157, 217),
                   Color.FromArgb(255, 231, 162), Color.FromArgb(251, 171, 90))
    End Sub
End Class

''' <summary>Blue scheme of the 2010 blue renderer.</summary>
Friend Class AFTColorTableOffice2010Blue
    Inherits AFTColorTableScheme
    Friend Sub New()
        ' The palest of the blue schemes, with softer yellow highlights.
        MyBase.New(Color.FromArgb(233, 240, 249), Color.FromArgb(207, 221, 238), Color.FromArgb(132, 157, 189), Color.FromArgb(160, 180, 208),
                   Color.FromArgb(253, 236, 170), Color.FromArgb(252, 203, 116))
    End Sub
End Class
