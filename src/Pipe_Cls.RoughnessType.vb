' Roughness (friction model) type codes compared with RoughnessType / RoughnessTypeSelect. The
' numbers are the stored codes (see the roughness text of SolveMod.PipeInputVars.vb and Pipe_Mod.GetRoughText):
' 0 absolute roughness, 1 relative roughness, 2 smooth, 3 Hazen-Williams C, 4 user friction factor,
' 5 and 6 fixed correlations, 7 frictionless, 8 Weymouth, 9 Panhandle, 10 constant resistance.
' Inside Pipe_Cls this enum is the one RoughnessTypeEnum resolves to, so it also carries the
' rt... names the class's own code uses.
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
        rtABSOLUTE = 0
        rtRELATIVE = 1
        rtCHW = 3
        rtFF = 4
        rtASBESTOS = 5
        rtGLASS = 6
        rtFRICTIONLESS = 7
        rtCONSTANT_RESISTANCE = 10
    End Enum
End Class
