' Supplies tool strip colours in three ways: a renderer that hands a colour table to
' ToolStripProfessionalRenderer, a table built from Windows system colour names, and a table of
' fixed ARGB values. The base renderer reads the table's overridden properties whenever it paints,
' so every getter here is a stateless pure read with no shared fields and no required call order.
' Some properties return another property of the same table instead of a colour, so changing one
' base colour moves every property that delegates to it. Values that merely repeat the same
' literal are independent and must each be edited separately.
Imports System.Drawing
Imports System.Windows.Forms


''' <summary>
''' Renderer that draws tool strips with RENVEVIAColorTableOffce2003Silver. Every colour comes
''' from that table, and this class only passes it to the base renderer.
''' </summary>
Public Class RENVEVIAToolstripRendererOffice2003Silver
	Inherits ToolStripProfessionalRenderer

	''' <summary>
	''' Passes a new AFTColorTableOffce2003Silver instance to the base constructor, so each renderer
	''' gets its own table instance and adds no painting logic of its own.
	''' </summary>
	Public Sub New()
		MyBase.New(New AFTColorTableOffce2003Silver())
	End Sub
End Class

''' <summary>
''' Every value comes from Color.FromName with a KnownColor name, so the painted colours follow the
''' current Windows colour scheme rather than fixed RGB values. A misspelled name does not throw; it
''' yields a colour whose ARGB components are all zero.
''' </summary>
Friend Class RENVEVIAColorTableSystem
	Inherits ProfessionalColorTable
	''' <summary>
	''' Selected and pressed highlights reuse their gradient middles, and checked reuses
	''' ButtonCheckedGradientMiddle. The selected highlight therefore resolves to ButtonHighlight,
	''' and the pressed and checked highlights resolve to ButtonFace.
	''' </summary>
	Public Overrides ReadOnly Property ButtonSelectedHighlight() As Color
		Get
			Return ButtonSelectedGradientMiddle
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonSelectedHighlightBorder() As Color
		Get
			Return ButtonSelectedBorder
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedHighlight() As Color
		Get
			Return ButtonPressedGradientMiddle
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedHighlightBorder() As Color
		Get
			Return ButtonPressedBorder
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedHighlight() As Color
		Get
			Return ButtonCheckedGradientMiddle
		End Get
	End Property
	''' <summary>
	''' Checked, pressed and selected borders all end at ButtonSelectedBorder. For example,
	''' ButtonPressedHighlightBorder goes to ButtonPressedBorder, then to ButtonSelectedBorder, and
	''' finally to ButtonShadow.
	''' </summary>
	Public Overrides ReadOnly Property ButtonCheckedHighlightBorder() As Color
		Get
			Return ButtonSelectedBorder
		End Get
	End Property

	Public Overrides ReadOnly Property ButtonPressedBorder() As Color
		Get
			Return ButtonSelectedBorder
		End Get
	End Property
	''' <summary>
	''' This is the single source for four border properties in this table; changing it changes all
	''' of them.
	''' </summary>
	Public Overrides ReadOnly Property ButtonSelectedBorder() As Color
		Get
			Return Color.FromName("ButtonShadow")
		End Get
	End Property
	''' <summary>
	''' The checked gradient runs ButtonFace, ButtonFace, ButtonHighlight, and the pressed gradient
	''' below uses the same three values, so checked and pressed buttons are filled alike.
	''' </summary>
	Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As Color
		Get
			Return Color.FromName("ButtonFace")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedGradientMiddle() As Color
		Get
			Return Color.FromName("ButtonFace")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As Color
		Get
			Return Color.FromName("ButtonHighlight")
		End Get
	End Property
	''' <summary>
	''' The selected gradient is the checked one reversed, ButtonHighlight, ButtonHighlight,
	''' ButtonFace, so hovering visibly differs from the pressed and checked states.
	''' </summary>
	Public Overrides ReadOnly Property ButtonSelectedGradientBegin() As Color
		Get
			Return Color.FromName("ButtonHighlight")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonSelectedGradientMiddle() As Color
		Get
			Return Color.FromName("ButtonHighlight")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonSelectedGradientEnd() As Color
		Get
			Return Color.FromName("ButtonFace")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedGradientBegin() As Color
		Get
			Return Color.FromName("ButtonFace")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedGradientMiddle() As Color
		Get
			Return Color.FromName("ButtonFace")
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedGradientEnd() As Color
		Get
			Return Color.FromName("ButtonHighlight")
		End Get
	End Property
	''' <summary>
	''' Check marks keep the Menu background unless pressed, when they switch to MenuHighlight.
	''' </summary>
	Public Overrides ReadOnly Property CheckBackground() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	Public Overrides ReadOnly Property CheckSelectedBackground() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	Public Overrides ReadOnly Property CheckPressedBackground() As Color
		Get
			Return Color.FromName("MenuHighlight")
		End Get
	End Property
	''' <summary>
	''' GripDark shares ControlDark with MenuBorder and ToolStripBorder below.
	''' </summary>
	Public Overrides ReadOnly Property GripDark() As Color
		Get
			Return Color.FromName("ControlDark")
		End Get
	End Property
	Public Overrides ReadOnly Property GripLight() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	''' <summary>
	''' The image margin fades from ControlLight to Menu. The revealed variant starts from
	''' ControlLightLight instead but ends on the same Menu colour.
	''' </summary>
	Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin() As Color
		Get
			Return Color.FromName("ControlLightLight")
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle() As Color
		Get
			Return Color.FromName("ControlLightLight")
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	''' <summary>
	''' Begin and end are the same colour, so the menu strip gets a flat ControlLight fill.
	''' </summary>
	Public Overrides ReadOnly Property MenuStripGradientBegin() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property MenuStripGradientEnd() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemSelected() As Color
		Get
			Return Color.FromName("MenuHighlight")
		End Get
	End Property
	''' <summary>
	''' The alpha is 0, so selected menu items are drawn with an invisible border.
	''' </summary>
	Public Overrides ReadOnly Property MenuItemBorder() As Color
		Get
			Return Color.FromArgb(0, 0, 0, 0)
		End Get
	End Property
	Public Overrides ReadOnly Property MenuBorder() As Color
		Get
			Return Color.FromName("ControlDark")
		End Get
	End Property

	''' <summary>
	''' The selected fill, both gradient ends and MenuItemSelected all use MenuHighlight, so a
	''' selected item looks the same whichever of these the base renderer reads.
	''' </summary>
	Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
		Get
			Return Color.FromName("MenuHighlight")
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
		Get
			Return Color.FromName("MenuHighlight")
		End Get
	End Property
	''' <summary>
	''' All three pressed stops are Menu, the same as ToolStripDropDownBackground, so a pressed
	''' top-level item is filled with the drop-down's background colour.
	''' </summary>
	Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	''' <summary>
	''' Both stops are Control, so the rafting container is filled with one flat colour.
	''' </summary>
	Public Overrides ReadOnly Property RaftingContainerGradientBegin() As Color
		Get
			Return Color.FromName("Control")
		End Get
	End Property
	Public Overrides ReadOnly Property RaftingContainerGradientEnd() As Color
		Get
			Return Color.FromName("Control")
		End Get
	End Property
	''' <summary>
	''' Separators pair ActiveBorder for the dark line with Control for the light one.
	''' </summary>
	Public Overrides ReadOnly Property SeparatorDark() As Color
		Get
			Return Color.FromName("ActiveBorder")
		End Get
	End Property
	Public Overrides ReadOnly Property SeparatorLight() As Color
		Get
			Return Color.FromName("Control")
		End Get
	End Property
	''' <summary>
	''' The status strip and ToolStripPanel both fade from ControlLight to Control.
	''' </summary>
	Public Overrides ReadOnly Property StatusStripGradientBegin() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property StatusStripGradientEnd() As Color
		Get
			Return Color.FromName("Control")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripBorder() As Color
		Get
			Return Color.FromName("ControlDark")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripDropDownBackground() As Color
		Get
			Return Color.FromName("Menu")
		End Get
	End Property
	''' <summary>
	''' All three tool strip stops are MenuBar, giving a flat fill.
	''' </summary>
	Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
		Get
			Return Color.FromName("MenuBar")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
		Get
			Return Color.FromName("MenuBar")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
		Get
			Return Color.FromName("MenuBar")
		End Get
	End Property
	''' <summary>
	''' The content panel is a flat AppWorkspace fill.
	''' </summary>
	Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin() As Color
		Get
			Return Color.FromName("AppWorkspace")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd() As Color
		Get
			Return Color.FromName("AppWorkspace")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripPanelGradientBegin() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripPanelGradientEnd() As Color
		Get
			Return Color.FromName("Control")
		End Get
	End Property
	''' <summary>
	''' The overflow button is the only three-step system gradient: ControlLightLight, then
	''' ControlLight, then Control.
	''' </summary>
	Public Overrides ReadOnly Property OverflowButtonGradientBegin() As Color
		Get
			Return Color.FromName("ControlLightLight")
		End Get
	End Property
	Public Overrides ReadOnly Property OverflowButtonGradientMiddle() As Color
		Get
			Return Color.FromName("ControlLight")
		End Get
	End Property
	Public Overrides ReadOnly Property OverflowButtonGradientEnd() As Color
		Get
			Return Color.FromName("Control")
		End Get
	End Property

End Class

''' <summary>
''' Unlike the system table, this table ignores the Windows colour scheme; every colour is an opaque
''' ARGB literal with alpha 255.
''' </summary>
Friend Class RENVEVIAColorTableXP
	Inherits ProfessionalColorTable

#Region "Button Colors"
	''' <summary>
	''' Same delegation as in RENVEVIAColorTableSystem: each highlight follows its gradient
	''' middle, and every button border resolves to ButtonSelectedBorder.
	''' </summary>
	Public Overrides ReadOnly Property ButtonSelectedHighlight() As Color
		Get
			Return ButtonSelectedGradientMiddle
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonSelectedHighlightBorder() As Color
		Get
			Return ButtonSelectedBorder
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedHighlight() As Color
		Get
			Return ButtonPressedGradientMiddle
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedHighlightBorder() As Color
		Get
			Return ButtonPressedBorder
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedHighlight() As Color
		Get
			Return ButtonCheckedGradientMiddle
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedHighlightBorder() As Color
		Get
			Return ButtonSelectedBorder
		End Get
	End Property

	''' <summary>
	''' This forwards to ButtonSelectedBorder, so the pressed highlight border also ends there
	''' through ButtonPressedBorder.
	''' </summary>
	Public Overrides ReadOnly Property ButtonPressedBorder() As Color
		Get
			Return ButtonSelectedBorder
		End Get
	End Property

	''' <summary>
	''' The same literal reappears in CheckSelectedBackground, CheckPressedBackground and
	''' MenuItemBorder. Those properties do not delegate here, so each copy must be edited on its
	''' own.
	''' </summary>
	Public Overrides ReadOnly Property ButtonSelectedBorder() As Color
		Get
			Return Color.FromArgb(255, 51, 94, 168)
		End Get
	End Property

	''' <summary>
	''' Begin, middle and end are identical for checked, selected and pressed buttons, so each state
	''' is a flat fill. The gradient only looks like one if the three values differ.
	''' </summary>
	Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 226, 229, 238)
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 226, 229, 238)
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 226, 229, 238)
		End Get
	End Property

	''' <summary>
	''' This literal is also used by MenuItemSelected and both MenuItemSelectedGradient stops, so
	''' buttons and menu items share one hover fill.
	''' </summary>
	Public Overrides ReadOnly Property ButtonSelectedGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 194, 207, 229)
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonSelectedGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 194, 207, 229)
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonSelectedGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 194, 207, 229)
		End Get
	End Property
	''' <summary>
	''' Pressed buttons use their own darker fill, and through ButtonPressedHighlight the highlight
	''' gets the same value.
	''' </summary>
	Public Overrides ReadOnly Property ButtonPressedGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 153, 175, 212)
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 153, 175, 212)
		End Get
	End Property
	Public Overrides ReadOnly Property ButtonPressedGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 153, 175, 212)
		End Get
	End Property
#End Region
#Region "CheckBox Colors"
	''' <summary>
	''' This matches the checked button fill. Selected and pressed check backgrounds switch to the
	''' border literal instead.
	''' </summary>
	Public Overrides ReadOnly Property CheckBackground() As Color
		Get
			Return Color.FromArgb(255, 226, 229, 238)
		End Get
	End Property
	Public Overrides ReadOnly Property CheckSelectedBackground() As Color
		Get
			Return Color.FromArgb(255, 51, 94, 168)
		End Get
	End Property
	Public Overrides ReadOnly Property CheckPressedBackground() As Color
		Get
			Return Color.FromArgb(255, 51, 94, 168)
		End Get
	End Property
#End Region

	''' <summary>
	''' GripLight and SeparatorLight share the literal 255, 255, 255.
	''' </summary>
	Public Overrides ReadOnly Property GripDark() As Color
		Get
			Return Color.FromArgb(255, 189, 188, 191)
		End Get
	End Property
	Public Overrides ReadOnly Property GripLight() As Color
		Get
			Return Color.FromArgb(255, 255, 255, 255)
		End Get
	End Property

	''' <summary>
	''' The three stops here equal ToolStripGradientBegin, Middle and End, so the image margin and
	''' the tool strip share one gradient without referring to each other.
	''' </summary>
	Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 252, 252, 252)
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 245, 244, 246)
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property

	''' <summary>
	''' The revealed middle, 241, 240, 242, equals MenuItemPressedGradientMiddle.
	''' </summary>
	Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 247, 246, 248)
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 241, 240, 242)
		End Get
	End Property
	Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 228, 226, 230)
		End Get
	End Property

	''' <summary>
	''' The pair 235, 233, 237 to 251, 250, 251 is repeated for the rafting container, status strip,
	''' content panel and tool strip panel. Each copy must be changed separately to keep them
	''' matching.
	''' </summary>
	Public Overrides ReadOnly Property MenuStripGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property
	Public Overrides ReadOnly Property MenuStripGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 251, 250, 251)
		End Get
	End Property

	''' <summary>
	''' MenuItemSelected and the selected gradient below all use one value, so the selected item is
	''' a flat fill.
	''' </summary>
	Public Overrides ReadOnly Property MenuItemSelected() As Color
		Get
			Return Color.FromArgb(255, 194, 207, 229)
		End Get
	End Property
	''' <summary>
	''' Unlike the system table's invisible border, selected items here get an opaque border using
	''' the button border value.
	''' </summary>
	Public Overrides ReadOnly Property MenuItemBorder() As Color
		Get
			Return Color.FromArgb(255, 51, 94, 168)
		End Get
	End Property
	''' <summary>
	''' The menu border is darker than ToolStripBorder (238, 237, 240), so drop-down menus and tool
	''' strips have different edges.
	''' </summary>
	Public Overrides ReadOnly Property MenuBorder() As Color
		Get
			Return Color.FromArgb(255, 134, 133, 136)
		End Get
	End Property

	Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 194, 207, 229)
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 194, 207, 229)
		End Get
	End Property

	''' <summary>
	''' The pressed gradient runs 252, then 241, 240, 242, then 245, 244, 246. Its middle stop is
	''' the darkest, so the fill darkens and then lightens again. Its begin matches
	''' ToolStripDropDownBackground.
	''' </summary>
	Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 252, 252, 252)
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 241, 240, 242)
		End Get
	End Property
	Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 245, 244, 246)
		End Get
	End Property

	Public Overrides ReadOnly Property RaftingContainerGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property
	Public Overrides ReadOnly Property RaftingContainerGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 251, 250, 251)
		End Get
	End Property

	''' <summary>
	''' Separators pair a grey dark line with a 255, 255, 255 light line, the same value as
	''' GripLight.
	''' </summary>
	Public Overrides ReadOnly Property SeparatorDark() As Color
		Get
			Return Color.FromArgb(255, 193, 193, 196)
		End Get
	End Property
	Public Overrides ReadOnly Property SeparatorLight() As Color
		Get
			Return Color.FromArgb(255, 255, 255, 255)
		End Get
	End Property

	Public Overrides ReadOnly Property StatusStripGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property
	Public Overrides ReadOnly Property StatusStripGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 251, 250, 251)
		End Get
	End Property

	Public Overrides ReadOnly Property ToolStripBorder() As Color
		Get
			Return Color.FromArgb(255, 238, 237, 240)
		End Get
	End Property
	''' <summary>
	''' This equals ToolStripGradientBegin and ImageMarginGradientBegin.
	''' </summary>
	Public Overrides ReadOnly Property ToolStripDropDownBackground() As Color
		Get
			Return Color.FromArgb(255, 252, 252, 252)
		End Get
	End Property

	Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 252, 252, 252)
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 245, 244, 246)
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property

	Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 251, 250, 251)
		End Get
	End Property

	Public Overrides ReadOnly Property ToolStripPanelGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 235, 233, 237)
		End Get
	End Property
	Public Overrides ReadOnly Property ToolStripPanelGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 251, 250, 251)
		End Get
	End Property

	''' <summary>
	''' The overflow button has its own three stops, 242, 242, 242 to 224, 224, 225 to 167, 166,
	''' 170. None of them is shared with another property, so the overflow button can be retuned
	''' without affecting anything else.
	''' </summary>
	Public Overrides ReadOnly Property OverflowButtonGradientBegin() As Color
		Get
			Return Color.FromArgb(255, 242, 242, 242)
		End Get
	End Property
	Public Overrides ReadOnly Property OverflowButtonGradientMiddle() As Color
		Get
			Return Color.FromArgb(255, 224, 224, 225)
		End Get
	End Property
	Public Overrides ReadOnly Property OverflowButtonGradientEnd() As Color
		Get
			Return Color.FromArgb(255, 167, 166, 170)
		End Get
	End Property

End Class
