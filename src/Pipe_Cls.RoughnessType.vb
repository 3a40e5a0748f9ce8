' Roughness (friction model) type codes the solver compares with RoughnessTypeSelect. The numbers
' are the stored codes (see the roughness text of SolveMod.33 and Pipe_Mod.GetRoughText):
' 0 absolute roughness, 2 smooth, 4 user friction factor, 7 frictionless, 8 Weymouth, 9 Panhandle.
Partial Class Pipe_Cls
    Public Enum RoughnessTypeEnum
        ''' <summary>Absolute roughness, the type whose cached Colebrook constants are set up (RoughnessType.General).</summary>
        UserSpecified = 0
        ''' <summary>Hydraulically smooth.</summary>
        Smooth = 2
        ''' <summary>Explicit friction factor: the stored roughness value is f itself.</summary>
        Colebrook_relative_roughness = 4
        ''' <summary>Frictionless: f is 0.</summary>
        Laminar = 7
        ''' <summary>Weymouth: f = 0.032 / ID(in)^(1/3).</summary>
        Hazen = 8
        ''' <summary>Panhandle (isothermal compressible transition).</summary>
        Isothermal = 9
    End Enum
End Class
