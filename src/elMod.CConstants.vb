Partial Module elMod

    ''' <summary>Constants of the eLicense checks.</summary>
    Friend NotInheritable Class CConstants
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The CheckType passed to the licence checks: 0 the start-up checkout, 1 the periodic
        ''' re-check, 2 the probe of several modules at once (FindValidModuleProtection).
        ''' </summary>
        Friend Enum elCheckType
            Multi = 2
        End Enum
    End Class

End Module
