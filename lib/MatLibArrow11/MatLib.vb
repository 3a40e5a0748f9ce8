' The program's math library MatLibArrow11: the pipe enums the optimizer compares with a pipe's settings.
Namespace MatLibArrow11

    Public NotInheritable Class MatLib

        Private Sub New()
        End Sub

        ''' <summary>Pipe cross-section; the numbers are those of the pipe's Geometry setting.</summary>
        Public Enum PipeGeom
            Rectangular = 4
        End Enum

        ''' <summary>
        ''' The friction model of a pipe, numbered as the pipe's RoughnessType setting: the optimizer
        ''' varies the roughness (eps) of Darcy, Manning and Hazen pipes (absolute roughness 0,
        ''' relative roughness 1, resistance 10), the design factor of SchPipe (Hazen-Williams
        ''' factor 3) and RectCoeff (friction factor 4) pipes, and nothing of RectOrig (smooth, 2).
        ''' </summary>
        Public Enum RoughnessType
            Darcy = 0
            Manning = 1
            RectOrig = 2
            SchPipe = 3
            RectCoeff = 4
            Hazen = 10
        End Enum

    End Class

End Namespace
