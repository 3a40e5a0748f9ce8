' Stands in for the enumerations that the program's code names as Pipe_Cls.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class Pipe_Cls
    ''' <summary>Used in SolveMod.PipeInputVars.vb.</summary>
    Public Enum FillingDrainingState
        initialState_completelyLiquid
        initialState_Gasfull
        initialState_containsDrainingInterface
        initialState_containsFillingInterface
    End Enum
    ''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb. Geometry 3 is the helical tube (GeometryText, PipeGeomEnum).</summary>
    Public Enum PipeGeometryEnum
        PG_CoiledPipe = 3
    End Enum
    ''' <summary>Used in SolveMod.GSCGoalsAndThermalLinks.vb.</summary>
    Public Enum solutionStatusEnum
        allNodesComputed
    End Enum
End Class
