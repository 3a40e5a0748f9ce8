Partial Module Junction_Mod

    ''' <summary>
    ''' Replaces the caller's dictionary with one entry per tank head shape. A dished head is
    ''' described, as a fraction of the tank diameter D, by its dish radius fd*D and knuckle radius
    ''' fk*D; alpha1*D is the height of the dish (spherical cap), alpha2*D that of the knuckle, and
    ''' the dish holds diskVolumeConstant*D^3. A 2:1 semi-elliptical head is taken as the dished
    ''' head that approximates it (fd 0.9, fk 0.17); a hemisphere is all knuckle; a flat head (and
    ''' an unspecified one) has no height.
    ''' </summary>
    Friend Sub SetupTankCapGeometries(ByRef CapGeometries As Dictionary(Of GlobalDeclarations.tankCapType, GlobalDeclarations.TankCapGeometry))
        CapGeometries = New Dictionary(Of GlobalDeclarations.tankCapType, GlobalDeclarations.TankCapGeometry)

        CapGeometries.Add(GlobalDeclarations.tankCapType.unspecified, New GlobalDeclarations.TankCapGeometry(0, 0, 0, 0, 0))
        CapGeometries.Add(GlobalDeclarations.tankCapType.semiElliptical, DishedHeadGeometry(0.9, 0.17))
        CapGeometries.Add(GlobalDeclarations.tankCapType.spherical, New GlobalDeclarations.TankCapGeometry(0.5, 0.5, 0, 0.5, 0))
        CapGeometries.Add(GlobalDeclarations.tankCapType.ASME_F_and_D, DishedHeadGeometry(1.0, 0.06))
        CapGeometries.Add(GlobalDeclarations.tankCapType.ASME_80_10_F_and_D, DishedHeadGeometry(0.8, 0.1))
        CapGeometries.Add(GlobalDeclarations.tankCapType.ASME_80_6_F_and_D, DishedHeadGeometry(0.8, 0.06))
        CapGeometries.Add(GlobalDeclarations.tankCapType.Flat, New GlobalDeclarations.TankCapGeometry(0, 0, 0, 0, 0))
    End Sub

    ''' <summary>
    ''' Heights and dish volume of a dished (torispherical) head with dish radius fd and knuckle
    ''' radius fk, both per unit tank diameter. The knuckle meets the dish at the angle a from the
    ''' axis, sin(a) = (1 - 2 fk) / (2 (fd - fk)).
    ''' </summary>
    Private Function DishedHeadGeometry(ByVal fd As Single, ByVal fk As Single) As GlobalDeclarations.TankCapGeometry
        Dim CosA As Double = Math.Cos(Math.Asin((1 - 2 * fk) / (2 * (fd - fk))))
        Dim Alpha1 As Double = fd * (1 - CosA)
        Dim Alpha2 As Double = fk * CosA
        Dim DishVolume As Double = Math.PI * Alpha1 * Alpha1 * (3 * fd - Alpha1) / 3
        Return New GlobalDeclarations.TankCapGeometry(fd, fk, Alpha1, Alpha2, DishVolume)
    End Function

End Module
