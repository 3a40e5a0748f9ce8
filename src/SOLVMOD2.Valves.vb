Partial Module SOLVMOD2

    ''' <summary>
    ''' Control valve settings tested when standard or normal flow inputs are turned into mass
    ''' flow: valve type 2 is the flow control valve (as JctIsFCV tests), and control type 1 sets
    ''' it on mass flow, the family standard and normal flow units belong to.
    ''' </summary>
    Friend Enum Valves
        cv_Control_Set_Flow_Coef = 1
        CV_FlowCoef = 2
    End Enum

End Module
