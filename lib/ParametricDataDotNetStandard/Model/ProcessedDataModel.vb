' The program's own parametric-data library: a study's results laid out run by run.
Namespace ParametricDataDotNetStandard.Model

    ''' <summary>
    ''' One row per completed run: which value of each independent collection it used, the
    ''' independent parameter values, the dependent values and the convergence flag; and per
    ''' dependent parameter, its minimum, maximum and mean over the converged runs.
    ''' </summary>
    Public Class ProcessedDataModel
        Public Property IndependentColumnNames As New List(Of String)
        Public Property DependentColumnNames As New List(Of String)
        Public Property RunIndependentIndices As New List(Of List(Of Integer))
        Public Property RunIndependentValues As New List(Of List(Of Single))
        Public Property RunDependentValues As New List(Of List(Of Single))
        Public Property RunConverged As New List(Of Boolean)
        Public Property ConvergedRunCount As Integer
        Public Property DependentMinimum As New List(Of Single)
        Public Property DependentMaximum As New List(Of Single)
        Public Property DependentMean As New List(Of Single)
    End Class

End Namespace
