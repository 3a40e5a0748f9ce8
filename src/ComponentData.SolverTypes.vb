' Types the solver names as ComponentData.Jct.<Enum> and ComponentData.Solve.<Enum>.
Partial Module ComponentData
    Friend NotInheritable Class Jct
        Private Sub New()
        End Sub
        ''' <summary>Junction type codes (JctObj().JctType).</summary>
        Public Enum JctTypeEnum
            ''' <summary>Tank (reservoir): sets the pressure at its own elevation.</summary>
            jtypRefElevPresJct = JunctionTypeEnum.TANK
        End Enum
    End Class

    Friend NotInheritable Class Solve
        Private Sub New()
        End Sub
        ''' <summary>SolutionData.SolutionMethod codes: 6 lumped adiabatic, 7 lumped isothermal.</summary>
        Public Enum SolutionMethodEnum
            FastForwardMethod = 6
            DirectRealTimeMethod = 7
        End Enum
    End Class
End Module
