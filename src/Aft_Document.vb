''' <summary>
''' Declares a tree-depth enum with explicit values 0 to 4, a list of toolstrip styles and a
''' two-call bind interface.
''' </summary>
Public Enum NodeLevel
	LevelRoot = 0
	Level1 = 1
	Level2 = 2
	Level3 = 3
	Level4 = 4
End Enum


Public Enum AFTToolstripVisualStyle
 System
 Office2010Blue
 Office2010Black
 Office2010Silver
 Office2007Blue
 Office2007Black
 Office2007Silver
 Office2003Blue
 Office2003Olive
 Office2003Silver
 OfficeXP
 Classic
 WindowwsXP
End Enum

Public Interface AFTListControl
    Sub BindStart()
    Sub BindEnd()
End Interface
