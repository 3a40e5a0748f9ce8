' The program's own parametric-data library: the values a parametric study fed in and got back.
Namespace ParametricDataDotNetStandard.Model

    ''' <summary>
    ''' The independents as set up (per collection, per parameter, its values) and one entry per
    ''' completed run: the dependent values, the solver's warnings and whether the run converged.
    ''' Runs go through the collections like an odometer, the last collection changing fastest.
    ''' </summary>
    Public Class RawDataModel
        Public Property IndependentCollectionNames As New List(Of String)
        Public Property IndependentParameterNames As New List(Of List(Of String))
        ''' <summary>Collection, parameter of the collection, value.</summary>
        Public Property IndependentData As New List(Of List(Of List(Of Single)))
        Public Property DependentParameterNames As New List(Of String)
        ''' <summary>Run, dependent parameter (NaN where no value was had).</summary>
        Public Property DependentData As New List(Of List(Of Single))
        Public Property Warnings As New List(Of List(Of String))
        Public Property ConvergenceFlag As New List(Of Boolean)
    End Class

End Namespace
