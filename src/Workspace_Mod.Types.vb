Partial Module Workspace_Mod

    ''' <summary>
    ''' Bounds of a set of workspace objects in document coordinates. Bounds being collected
    ''' start with Left and Top at Single.MaxValue and Right and bottom at Single.MinValue.
    ''' </summary>
    Friend Class AFTBounds
        Friend Left As Single
        Friend Top As Single
        Friend Right As Single
        Friend bottom As Single

        ''' <summary>
        ''' An independent copy, e.g. to remember the bounds of what was copied.
        ''' </summary>
        Friend Function Copy() As AFTBounds
            Return New AFTBounds With {.Left = Left, .Top = Top, .Right = Right, .bottom = bottom}
        End Function
    End Class

    ''' <summary>
    ''' Where pasted objects go: unchanged (none), one grid step from the originals, into free
    ''' space, at the mouse, or where the pre-paste outline was dropped.
    ''' </summary>
    Friend Enum ProcessClipStrOffsetEnum
        none = 0
        GridSize = 1
        AvailableSpace = 2
        MousePosition = 3
        PrePasteLocation = 4
    End Enum

    ''' <summary>
    ''' Corner of a pipe segment's bounding rectangle at which a bend is inserted. The number is
    ''' kept in undo records.
    ''' </summary>
    Friend Enum SegmentCornerEnum
        None = 0
        Top = 1
        Bottom = 2
    End Enum

    ''' <summary>
    ''' Which end of a pipe a corner insertion starts from; SameAsCorner starts at the first
    ''' point (the From end).
    ''' </summary>
    Friend Enum SegmentCornerOpposite
        SameAsCorner = 0
    End Enum

    ''' <summary>
    ''' How AlignObjects lines up the selected objects.
    ''' </summary>
    Friend Enum AlignObjectsEnum
        Lefts = 0
        Rights = 1
        Centers = 2
        Tops = 3
        Bottoms = 4
        Middles = 5
    End Enum

    ''' <summary>
    ''' Direction of a pipe end at a junction when a morph re-routes it.
    ''' </summary>
    Friend Enum HdmObjectDir
        None = 0
    End Enum

End Module
