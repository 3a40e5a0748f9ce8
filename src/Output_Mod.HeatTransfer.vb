Partial Module Output_Mod

    ''' <summary>
    ''' True when the model solves heat transfer (junction temperatures, energy balance, pipe heat
    ''' transfer): always in the gas applications, and in the liquid one (app 1) when the fluid
    ''' properties are set to heat transfer (fluidVariablePropertiesHeatTransfer or its multi-fluid
    ''' form, 2 and 3). The same rule as the relief valve's exit temperature (ReliefValve.FillJctTypeGrid.vb).
    ''' </summary>
    Friend Function IsHeatTransferModeled() As Boolean
        Return GetAppNumber() <> 1 OrElse ComponentData.SystemData.VariableProperties >= fluidVariablePropertiesEnum.fluidVariablePropertiesHeatTransfer
    End Function

End Module
