''' <summary>
''' Names for the model constants that the analysis setup checks read. Constants are numbered from
''' 1 as in ViscosityConstant, so chb must have sized them before these are read.
''' </summary>
Partial Class ViscosityModel

    ''' <summary>First constant of every model with constants: Duffy and Brecht &amp; Heller, K of
    ''' the power law and Herschel-Bulkley, Rc of the Bingham plastic.</summary>
    Friend ReadOnly Property FirstViscosityConstant() As Single
        Get
            Return mvarViscosityConstant(1)
        End Get
    End Property

    ''' <summary>Power law exponent n (constant 2).</summary>
    Friend ReadOnly Property PowerLawExponentN() As Single
        Get
            Return mvarViscosityConstant(2)
        End Get
    End Property

    ''' <summary>Bingham plastic yield stress Sy (constant 2).</summary>
    Friend ReadOnly Property BinghamYieldStress() As Single
        Get
            Return mvarViscosityConstant(2)
        End Get
    End Property

    ''' <summary>Herschel-Bulkley exponent n (constant 2).</summary>
    Friend ReadOnly Property HerschelBulkleyExponentN() As Single
        Get
            Return mvarViscosityConstant(2)
        End Get
    End Property

    ''' <summary>Herschel-Bulkley yield stress (constant 3).</summary>
    Friend ReadOnly Property HerschelBulkleyYieldStress() As Single
        Get
            Return mvarViscosityConstant(3)
        End Get
    End Property

End Class
