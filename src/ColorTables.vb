''' <summary>
''' Two ProfessionalColorTable subclasses supply fixed ARGB colors that
''' ToolStripProfessionalRenderer reads when it paints menus, tool strips, status strips, buttons,
''' check marks, grips, separators and image margins. Each getter builds a Color from constant
''' channel values on every call, so the tables hold no fields, share no state and need no call
''' order. A few properties return another property of the same table instead of a literal, which
''' ties the highlight and border colors to one source value. Both classes override the same set of
''' properties, and anything they leave alone keeps the base class's value; the overridden getters
''' never consult the base UseSystemColors setting.
''' </summary>
Friend Class AFTColorTableOffce2003Olive
    Inherits System.Windows.Forms.ProfessionalColorTable
#Region "ITOffice2003ColorTable Members"
    '
    ' Summary:
    '     Returns the color for the highlight gradient's beginning when a System.Windows.Forms.ToolStripButton
    '     is in a checked state.
    Public Overrides ReadOnly Property ButtonCheckedGradientBegin As System.Drawing.Color
        Get
            ' Every FromArgb call in both classes passes 255 as alpha, so each color is fully
            ' opaque. The inner CType makes the literal a Byte, which the compiler rejects for any
            ' constant outside 0 to 255. The outer CType widens it back to the Integer that
            ' FromArgb takes. Begin here is (131, 144, 179), the same triple as
            ' ButtonCheckedGradientMiddle, so the checked gradient shows no change between those
            ' two stops.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(179, Byte), Integer))
        End Get
    End Property

    ''' <summary>
    ''' End (182, 189, 209) differs by one in blue from the selected-button triple (182, 189, 210).
    ''' The two are separate literals, so editing one leaves the other unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonCheckedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(209, Byte), Integer))
        End Get
    End Property

    ''' <summary>
    ''' Repeats the Begin literal rather than reading it, so changing only one of the two would add
    ''' a visible step where there is none now.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonCheckedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(179, Byte), Integer))
        End Get
    End Property

    ''' <summary>
    ''' Reads ButtonCheckedGradientMiddle through the overridable property rather than copying its
    ''' value, so editing the middle stop, or overriding it in a subclass, moves this highlight with
    ''' it.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonCheckedHighlight As System.Drawing.Color
        Get
            Return ButtonCheckedGradientMiddle
        End Get
    End Property

    ''' <summary>
    ''' ButtonSelectedBorder is the single literal behind four border properties in this class: this
    ''' one, ButtonPressedBorder, ButtonSelectedHighlightBorder and, through ButtonPressedBorder,
    ''' ButtonPressedHighlightBorder. Each therefore resolves to (10, 36, 106) here.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonCheckedHighlightBorder As System.Drawing.Color
        Get
            Return ButtonSelectedBorder
        End Get
    End Property

    ''' <summary>
    ''' Pressed and selected buttons share one border color because this forwards to
    ''' ButtonSelectedBorder. ButtonPressedHighlightBorder reads this property in turn, so the chain
    ''' is two calls deep.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonPressedBorder As System.Drawing.Color
        Get
            Return ButtonSelectedBorder
        End Get
    End Property

    ''' <summary>
    ''' All three pressed stops are (133, 146, 181). A pressed button therefore fills with one flat
    ''' color; the stops would need different values to show a gradient.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonPressedGradientBegin As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(181, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(181, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientMiddle As System.Drawing.Color
        Get
            ' CheckPressedBackground and CheckSelectedBackground hold this same (133, 146, 181)
            ' triple as their own literals, so a change here does not reach them.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(181, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedHighlight As System.Drawing.Color
        Get
            ' Follows ButtonPressedGradientMiddle by reference, so it always equals the flat
            ' pressed fill of this table.
            Return ButtonPressedGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedHighlightBorder As System.Drawing.Color
        Get
            ' Two-step chain: ButtonPressedBorder returns ButtonSelectedBorder, so this also ends
            ' at (10, 36, 106).
            Return ButtonPressedBorder
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedBorder As System.Drawing.Color
        Get
            ' Source value of the border chain above. MenuItemBorder holds the same triple as an
            ' independent literal, so keeping button and menu item borders matched means editing
            ' both.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(106, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientBegin As System.Drawing.Color
        Get
            ' Begin, middle and end of the selected gradient are all (182, 189, 210), the same
            ' triple as MenuItemSelectedGradientBegin and MenuItemSelectedGradientEnd. Selected
            ' buttons and selected menu items therefore get the same flat fill while the literals
            ' agree.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlight As System.Drawing.Color
        Get
            ' Follows ButtonSelectedGradientMiddle by reference, so it stays equal to the flat
            ' selected fill.
            Return ButtonSelectedGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlightBorder As System.Drawing.Color
        Get
            ' Forwards to ButtonSelectedBorder, so the selected highlight border cannot drift from
            ' the plain selected border.
            Return ButtonSelectedBorder
        End Get
    End Property

    Public Overrides ReadOnly Property CheckBackground As System.Drawing.Color
        Get
            ' (210, 214, 236) is also the MenuItemSelected value, written as a separate literal.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(236, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property CheckPressedBackground As System.Drawing.Color
        Get
            ' Same (133, 146, 181) as the pressed-button stops, held as its own literal.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(181, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property CheckSelectedBackground As System.Drawing.Color
        Get
            ' Identical to CheckPressedBackground, so a checked item looks the same whether it is
            ' pressed or selected.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(181, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property GripDark As System.Drawing.Color
        Get
            ' Equal channels give a neutral shade; GripDark at 160 pairs with GripLight's (255,
            ' 255, 255) white. SeparatorDark uses 166, six higher per channel, as a separate
            ' literal.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property GripLight As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientBegin As System.Drawing.Color
        Get
            ' The image margin runs from (245, 244, 242) through (234, 232, 228) to (212, 208,
            ' 200), every channel falling at each step. Begin and middle reuse the
            ' MenuItemPressedGradientBegin and MenuItemPressedGradientEnd triples, and end reuses
            ' the begin triple of the strip backgrounds.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(242, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(228, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin As System.Drawing.Color
        Get
            ' The revealed margin runs (238, 236, 233), (225, 222, 217), (216, 213, 206). Its
            ' middle matches MenuItemPressedGradientMiddle and OverflowButtonGradientBegin, and
            ' its end matches OverflowButtonGradientMiddle, all as separate literals.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(206, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(217, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuBorder As System.Drawing.Color
        Get
            ' Equal channels at 102, darker than both grip (160) and separator (166) shades.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemBorder As System.Drawing.Color
        Get
            ' Same (10, 36, 106) as ButtonSelectedBorder but not read from it, so the border chain
            ' does not include this property.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(106, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As System.Drawing.Color
        Get
            ' Pressed menu item stops are begin (245, 244, 242), middle (225, 222, 217) and end
            ' (234, 232, 228). The middle is lower on every channel than both ends, so the values
            ' fall and then rise again rather than changing in one direction.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(242, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(228, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(217, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelected As System.Drawing.Color
        Get
            ' Same (210, 214, 236) as CheckBackground, held as its own literal.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(236, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As System.Drawing.Color
        Get
            ' Begin and end are both (182, 189, 210), so a selected menu item fills flat, matching
            ' the selected-button stops.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientBegin As System.Drawing.Color
        Get
            ' The pair (212, 208, 200) to (246, 245, 244) is written out separately in
            ' MenuStripGradient, RaftingContainerGradient, StatusStripGradient,
            ' ToolStripContentPanelGradient and ToolStripPanelGradient. Changing the strip
            ' background means editing all five pairs to keep them matching.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientBegin As System.Drawing.Color
        Get
            ' Overflow stops run (225, 222, 217), (216, 213, 206), (128, 128, 128); the last step
            ' drops by 88, 85 and 78, far more than the first step's 9, 9 and 11.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(217, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(206, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property RaftingContainerGradientBegin As System.Drawing.Color
        Get
            ' Begin of the shared strip pair described at MenuStripGradientBegin.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property RaftingContainerGradientEnd As System.Drawing.Color
        Get
            ' End of the shared strip pair, (246, 245, 244).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorDark As System.Drawing.Color
        Get
            ' Equal channels at 166, six above GripDark's 160 per channel.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorLight As System.Drawing.Color
        Get
            ' White, the same as GripLight, as a separate literal.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientBegin As System.Drawing.Color
        Get
            ' Status strip begin, again the shared (212, 208, 200).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientEnd As System.Drawing.Color
        Get
            ' Status strip end, the shared (246, 245, 244).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripBorder As System.Drawing.Color
        Get
            ' (219, 216, 209) appears nowhere else in this class.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(209, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin As System.Drawing.Color
        Get
            ' Content panel begin, the shared strip triple.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd As System.Drawing.Color
        Get
            ' Content panel end, the shared strip triple.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripDropDownBackground As System.Drawing.Color
        Get
            ' (249, 248, 247), lighter on every channel than any strip background in this class.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(247, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientBegin As System.Drawing.Color
        Get
            ' All three tool strip stops are (211, 220, 179), so the tool strip background is
            ' flat; editing one stop alone would add a gradient.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(179, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(179, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(179, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripPanelGradientEnd As System.Drawing.Color
        Get
            ' End is declared before Begin here and in the class below; the order of the overrides
            ' has no effect on which value the renderer reads.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(244, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripPanelGradientBegin As System.Drawing.Color
        Get
            ' Panel begin, the shared (212, 208, 200).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        End Get
    End Property
#End Region
End Class
''' <summary>
''' Overrides the same properties with the same delegation chain as the class above but different
''' literals; its checked, pressed and selected button gradients use three distinct stops instead of
''' one repeated value.
''' </summary>
Friend Class AFTColorTableOffce2003Silver
    Inherits System.Windows.Forms.ProfessionalColorTable
#Region "ITOffice2003ColorTable Members"
    '
    ' Summary:
    '     Returns the color for the highlight gradient's beginning when a System.Windows.Forms.ToolStripButton
    '     is in a checked state.
    Public Overrides ReadOnly Property ButtonCheckedGradientBegin As System.Drawing.Color
        Get
            ' Checked stops run (255, 223, 154), (255, 195, 116), (255, 166, 76): red stays at 255
            ' while green falls by 28 then 29 and blue by 38 then 40.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(76, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(116, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedHighlight As System.Drawing.Color
        Get
            ' Follows ButtonCheckedGradientMiddle by reference, giving (255, 195, 116).
            Return ButtonCheckedGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedHighlightBorder As System.Drawing.Color
        Get
            ' Forwards to ButtonSelectedBorder, which is (0, 0, 128) in this class.
            Return ButtonSelectedBorder
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedBorder As System.Drawing.Color
        Get
            ' Same forwarding as above, so pressed and selected borders stay equal.
            Return ButtonSelectedBorder
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientBegin As System.Drawing.Color
        Get
            ' Pressed stops run (254, 128, 62), (255, 177, 109), (255, 223, 154), rising where the
            ' checked stops fall. The end triple repeats ButtonCheckedGradientBegin as a separate
            ' literal, and the begin triple is reused by both check backgrounds.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(154, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(109, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedHighlight As System.Drawing.Color
        Get
            ' Follows ButtonPressedGradientMiddle, giving (255, 177, 109).
            Return ButtonPressedGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedHighlightBorder As System.Drawing.Color
        Get
            ' Through ButtonPressedBorder this ends at ButtonSelectedBorder, (0, 0, 128).
            Return ButtonPressedBorder
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedBorder As System.Drawing.Color
        Get
            ' Source value of the border chain in this class; MenuItemBorder repeats (0, 0, 128)
            ' as its own literal and must be edited separately to stay matched.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientBegin As System.Drawing.Color
        Get
            ' Selected stops run (255, 255, 222), (255, 225, 172), (255, 203, 136). Begin and end
            ' match MenuItemSelectedGradientBegin and MenuItemSelectedGradientEnd, so selected
            ' buttons and menu items share end colors while the literals agree.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(172, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlight As System.Drawing.Color
        Get
            ' Follows ButtonSelectedGradientMiddle, giving (255, 225, 172).
            Return ButtonSelectedGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlightBorder As System.Drawing.Color
        Get
            ' Forwards to ButtonSelectedBorder, so this too resolves to (0, 0, 128).
            Return ButtonSelectedBorder
        End Get
    End Property

    Public Overrides ReadOnly Property CheckBackground As System.Drawing.Color
        Get
            ' (255, 192, 111) differs from both the pressed and the selected check backgrounds
            ' below.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(111, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property CheckPressedBackground As System.Drawing.Color
        Get
            ' Repeats the ButtonPressedGradientBegin triple (254, 128, 62) as a separate literal.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property CheckSelectedBackground As System.Drawing.Color
        Get
            ' Same value as CheckPressedBackground, so pressed and selected checked items match.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(62, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property GripDark As System.Drawing.Color
        Get
            ' Unlike the equal-channel shade in the class above, this grip color has distinct
            ' channels, (39, 65, 118).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(118, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property GripLight As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientBegin As System.Drawing.Color
        Get
            ' Margin stops run (227, 239, 255), (203, 225, 252), (123, 164, 224). Begin and end
            ' repeat MenuItemPressedGradientBegin and MenuItemPressedGradientEnd, but the middle
            ' does not match MenuItemPressedGradientMiddle.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin As System.Drawing.Color
        Get
            ' Revealed stops run (203, 221, 246), (161, 197, 249), (114, 155, 215): red and green
            ' fall at each step, while blue rises by 3 before falling by 34. The middle repeats
            ' MenuItemPressedGradientMiddle.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(246, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(215, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(249, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuBorder As System.Drawing.Color
        Get
            ' (0, 45, 150) is a different value from MenuItemBorder's (0, 0, 128).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemBorder As System.Drawing.Color
        Get
            ' Same (0, 0, 128) as ButtonSelectedBorder but not read from it.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As System.Drawing.Color
        Get
            ' Pressed menu stops are begin (227, 239, 255), middle (161, 197, 249) and end (123,
            ' 164, 224). Every channel of the middle lies between the two ends, unlike the pressed
            ' menu stops of the class above.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(249, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelected As System.Drawing.Color
        Get
            ' (255, 238, 194) stands alone and is not tied to the selected gradient stops.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(194, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientBegin As System.Drawing.Color
        Get
            ' The pair (158, 190, 245) to (196, 218, 250) is repeated as separate literals in the
            ' menu strip, rafting container, status strip, content panel and panel gradients, so
            ' all five need the same edit.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientBegin As System.Drawing.Color
        Get
            ' Overflow stops run (127, 177, 250), (82, 127, 208), (0, 53, 145), every channel
            ' falling at each step.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(250, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(145, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(208, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property RaftingContainerGradientBegin As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property RaftingContainerGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorDark As System.Drawing.Color
        Get
            ' (106, 140, 203) is paired with SeparatorLight (241, 249, 255) below.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(203, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorLight As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientBegin As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripBorder As System.Drawing.Color
        Get
            ' (59, 97, 156) appears nowhere else in this class.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripDropDownBackground As System.Drawing.Color
        Get
            ' Equal channels at 246, used for the drop-down background.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientBegin As System.Drawing.Color
        Get
            ' All three tool strip stops are (191, 191, 210), so this background is flat as well.
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientEnd As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientMiddle As System.Drawing.Color
        Get
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(210, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripPanelGradientEnd As System.Drawing.Color
        Get
            ' Panel end, the shared (196, 218, 250).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripPanelGradientBegin As System.Drawing.Color
        Get
            ' Panel begin, the shared (158, 190, 245).
            Return System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        End Get
    End Property
#End Region
End Class
