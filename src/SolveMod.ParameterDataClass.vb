''' <summary>
''' Names for the ParameterData.FlowType and PressureType codes the solver compares: type 0 is
''' volumetric flow and head, as SolveMod's transfer of results to initial values reads them.
''' </summary>
Friend NotInheritable Class ParameterDataClass
    Friend Const FLOWTYPE_VOL_FLOW As Integer = 0
    Friend Const PRESSTYPE_HEAD As Integer = 0
    Friend Enum FlowTypeEnum
        FixedVolFlow = 0
    End Enum
End Class
