Partial Friend Class Pump

    ''' <summary>
    ''' Name of a pump model (PumpType, numbered as GlobalDeclarations.PumpTypeEnum) for messages,
    ''' with the names the property editor shows for the pump type. A type not listed gives "".
    ''' </summary>
    Private Function PumpTypeText(ByVal PumpTypeIn As Integer) As String
        Select Case PumpTypeIn
            Case PumpTypeEnum.PumpTypeCurve : Return "Comp./Fan Curve"
            Case PumpTypeEnum.PumpTypeVolFlow : Return "Vol. Flow"
            Case PumpTypeEnum.PumpTypeMassFlow : Return "Mass Flow"
            Case PumpTypeEnum.PumpTypeFixedHeadRise : Return "Fixed Head Rise"
            Case PumpTypeEnum.PumpTypeFixedPressureRise : Return "Fixed Pressure Rise"
            Case PumpTypeEnum.PumpTypeFixedCompressionRatio : Return "Fixed Compression Ratio"
        End Select
        Return ""
    End Function

End Class
