' Holds a working copy of the environmental part of `ComponentData.SystemData`: the ambient
' pressure model and its values, gravity, and the laminar and turbulent Reynolds limits. The
' constructor copies only the `EnvironmentalProperties` section of the shared data, and
' `TransferDataToExternalObjects` writes that same section back. `IsEquivalentTo` and
' `GetMyDifferencesListRelativeTo` check the same fields in the same order; one returns a yes/no
' answer and the other builds readable lines. `Status` first validates the fields that the
' selected pressure model needs, then decides whether the values are still at their defaults.
Namespace AnalysisSetup
    Friend Class EnvironmentalPropertiesData
        Inherits DataSection

#Region "shared data"

        Friend SystemProps As ComponentData.SystemProperties

#End Region

#Region "public methods"

        Public Sub New()

            ' The third argument is True in all three copies this class makes: here, in
            ' `CopyMeFrom` and in `TransferDataToExternalObjects`.
            SystemProps.CopyMeFrom(ComponentData.SystemData, Section.EnvironmentalProperties, True)

        End Sub

        Friend Overrides Sub CopyMeFrom(EnvironmentalPropertiesDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            Dim EnvPropDataIn As EnvironmentalPropertiesData = TryCast(EnvironmentalPropertiesDataIn, EnvironmentalPropertiesData)
            If EnvPropDataIn Is Nothing Then Exit Sub
            With EnvPropDataIn

                SystemProps.CopyMeFrom(.SystemProps, Section.EnvironmentalProperties, True)

            End With

        End Sub

        Friend Overrides Function IsEquivalentTo(EnvironmentalPropertiesDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean

            Dim EnvPropDataIn As EnvironmentalPropertiesData = TryCast(EnvironmentalPropertiesDataIn, EnvironmentalPropertiesData)
            ' `Exit Function` leaves the Boolean result at its default, so a section of another
            ' type compares as not equivalent.
            If EnvPropDataIn Is Nothing Then Exit Function

            With EnvPropDataIn.SystemProps

                If Not .AmbientPressureVariation = SystemProps.AmbientPressureVariation Then Return False

                ' Whether two tables with the same content match depends on the `Equals` of the
                ' table's type.
                If Not .AmbientPressureTable.Equals(SystemProps.AmbientPressureTable) Then Return False

                ' Value and units are compared as raw pairs with no conversion, so the same
                ' pressure written in other units counts as a difference.
                If Not .AmbientPressure = SystemProps.AmbientPressure Or _
                    Not .AmbientPressureUnits = SystemProps.AmbientPressureUnits Then Return False


                ' Density and its units are compared the same raw way as the pressure above.
                If Not .AmbientPressSubZeroDensity = SystemProps.AmbientPressSubZeroDensity Or _
                    Not .AmbientPressSubZeroDensityUnits = SystemProps.AmbientPressSubZeroDensityUnits Then Return False

                If Not .Gravity = SystemProps.Gravity Then Return False

                ' These two limits are the Reynolds numbers whose defaults, 2300 and 4000,
                ' `Status` tests against.
                If Not .ReTransLam = SystemProps.ReTransLam Then Return False

                If Not .ReTransTurb = SystemProps.ReTransTurb Then Return False

            End With

            Return True

        End Function

        Friend Overrides Function GetMyDifferencesListRelativeTo(EnvironmentalPropertiesDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder

            Dim sb As New System.Text.StringBuilder

            Dim EnvPropDataIn As EnvironmentalPropertiesData = TryCast(EnvironmentalPropertiesDataIn, EnvironmentalPropertiesData)
            If EnvPropDataIn Is Nothing Then Return sb

            With EnvPropDataIn.SystemProps

                ' Each side's label comes from `AmbientPressureTypeString` on that instance, with
                ' the argument's label first.
                If Not .AmbientPressureVariation = SystemProps.AmbientPressureVariation Then sb.AppendLine(GetDifferenceStringForInput("Ambient Pressure Type", EnvPropDataIn.AmbientPressureTypeString(), AmbientPressureTypeString()))
                ' A table change gives one fixed line, without saying which entries changed.
                If Not .AmbientPressureTable.Equals(SystemProps.AmbientPressureTable) Then sb.AppendLine("Ambient Pressure Table data was changed")
                ' Value and units are joined with a space for display, for example "1 atm".
                If Not .AmbientPressure = SystemProps.AmbientPressure Or Not .AmbientPressureUnits = SystemProps.AmbientPressureUnits Then sb.AppendLine(GetDifferenceStringForInput("Ambient Pressure", .AmbientPressure & " " & .AmbientPressureUnits, SystemProps.AmbientPressure & " " & SystemProps.AmbientPressureUnits))
                If Not .AmbientPressSubZeroDensity = SystemProps.AmbientPressSubZeroDensity Or Not .AmbientPressSubZeroDensityUnits = SystemProps.AmbientPressSubZeroDensityUnits Then sb.AppendLine(GetDifferenceStringForInput("Sub-Zero Density", .AmbientPressSubZeroDensity & " " & .AmbientPressSubZeroDensityUnits, SystemProps.AmbientPressSubZeroDensity & " " & SystemProps.AmbientPressSubZeroDensityUnits))
                If Not .Gravity = SystemProps.Gravity Then sb.AppendLine(GetDifferenceStringForInput("Gravitational Acceleration", .Gravity, SystemProps.Gravity))
                If Not .ReTransLam = SystemProps.ReTransLam Then sb.AppendLine(GetDifferenceStringForInput("Laminar Flow Upper Limit", .ReTransLam, SystemProps.ReTransLam))
                If Not .ReTransTurb = SystemProps.ReTransTurb Then sb.AppendLine(GetDifferenceStringForInput("Turbulent Flow Lower Limit", .ReTransTurb, SystemProps.ReTransTurb))

            End With

            ' The leading newline is added only when something differs, so an empty result stays
            ' empty.
            If sb.Length > 0 Then sb.Insert(0, vbNewLine)

            Return sb

        End Function

        Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            ' Only the `EnvironmentalProperties` section of the shared system data is overwritten.
            ComponentData.SystemData.CopyMeFrom(SystemProps, Section.EnvironmentalProperties, True)

        End Sub

        Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As [Status]

            With SystemProps
                ' Only the fields used by the selected pressure model are checked, so the fields
                ' of the other models may hold anything.
                Select Case .AmbientPressureVariation

                    Case GlobalDeclarations.AmbientPressureVariationEnum.ConstantPressure
                        If Not UnitsExist(.AmbientPressureUnits) Then Return [Status].Undefined
                        If .AmbientPressure < 0 Then Return [Status].Undefined

                    Case GlobalDeclarations.AmbientPressureVariationEnum.SubZeroDensity
                        If Not UnitsExist(.AmbientPressureUnits) Then Return [Status].Undefined
                        If .AmbientPressure < 0 Then Return [Status].Undefined
                        If Not UnitsExist(.AmbientPressSubZeroDensityUnits) Then Return [Status].Undefined
                        ' Sub-zero density must be strictly positive, while ambient pressure may
                        ' be zero.
                        If .AmbientPressSubZeroDensity <= 0 Then Return [Status].Undefined


                    Case GlobalDeclarations.AmbientPressureVariationEnum.UseTable
                        If Not UnitsExist(.AmbientPressureTable.XUnits) Then Return [Status].Undefined
                        If Not UnitsExist(.AmbientPressureTable.YUnits) Then Return [Status].Undefined

                End Select

                ' Gravity is checked for every pressure model once the model-specific checks have
                ' passed.
                If .Gravity < 0 Then Return [Status].Undefined

                'any change from the default values makes this section optional user defined
                If Not CInt(.AmbientPressureVariation) = 0 Or _
                    Not .AmbientPressure = 1 Or _
                    Not .AmbientPressureUnits = "atm" Or _
                    Not .Gravity = 1 Or _
                    Not .ReTransLam = 2300 Or _
                    Not .ReTransTurb = 4000 Then

                    ' The defaults are pressure variation 0, 1 atm, gravity 1 and limits 2300 and
                    ' 4000. For example, gravity 9.81 with everything else at default gives
                    ' `OptionalUserDefined`. Sub-zero density and the table are not part of this
                    ' test.
                    Return [Status].OptionalUserDefined

                End If

                ' This is reached only when every checked field matches its default.
                Return [Status].OptionalDefault

            End With

        End Function

        ''' <summary>
        ''' For a variation value outside the three cases, no branch assigns the result, so the
        ''' function returns `Nothing`.
        ''' </summary>
        Private Function AmbientPressureTypeString() As String

            With SystemProps

                Select Case .AmbientPressureVariation
                    Case GlobalDeclarations.AmbientPressureVariationEnum.ConstantPressure
                        AmbientPressureTypeString = "Constant"
                    Case GlobalDeclarations.AmbientPressureVariationEnum.SubZeroDensity
                        AmbientPressureTypeString = "Density Below Zero Elevation"
                    Case GlobalDeclarations.AmbientPressureVariationEnum.UseTable
                        AmbientPressureTypeString = "Pressure vs. Elevation Table"
                End Select

            End With

        End Function

#End Region

    End Class
End Namespace
