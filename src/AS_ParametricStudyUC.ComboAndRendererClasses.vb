' Nested helpers for the control: one maps each distribution enum value to a combo item holding
' its boxed value, integer and display name; another pairs an index with a name; a renderer skips
' the toolstrip border.
Partial Class AS_ParametricStudyUC
    Inherits UserControl

    Partial Private Class ComboEnumItem

        Friend Shared Function GetDistributionComboEnumItems() As Dictionary(Of Parametric.Distribution.Distributions, ComboEnumItem)
            Dim dict As New Dictionary(Of Parametric.Distribution.Distributions, ComboEnumItem)
            ' GetValues also returns aliased members, so two names sharing one number would make
            ' dict.Add throw.
            For Each enumValue As Parametric.Distribution.Distributions In [Enum].GetValues(GetType(Parametric.Distribution.Distributions))
                Dim newItem As New ComboEnumItem With {.Enumeration = CType(enumValue, [Enum]),
                                                       .EnumerationInt = CInt(enumValue),
                                                       .Text = Parametric.Distribution.GetDistributionName(enumValue)}
                dict.Add(enumValue, newItem)
            Next
            Return dict
        End Function

    End Class

    Private Class IndexNamePair
        Public Property Index As Integer
        Public Property Name As String
    End Class

    Private Class ToolStripRenderer
        Inherits ToolStripProfessionalRenderer
        ''' <summary>
        ''' The empty body never calls MyBase, so no border is drawn.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        End Sub
    End Class

End Class
