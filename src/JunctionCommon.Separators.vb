Partial Friend Class JunctionCommon

    ''' <summary>Separator of the comma-separated junction output archive lines.</summary>
    Private Const sepComma As sepTypeEnum = sepTypeEnum.SepTypeComma

End Class
