Partial Module Output_Mod

    ''' <summary>
    ''' True when the model solves heat transfer, i.e. the fluid properties are not held constant
    ''' (SystemData.VariableProperties is not 0). With constant properties the flow is treated as
    ''' isothermal and heat transfer inputs and outputs do not apply.
    ''' </summary>
    Friend Function IsHeatTransferModeled() As Boolean
        Return ComponentData.SystemData.VariableProperties <> 0
    End Function

End Module
