' The program's own parametric-data library: the description of one parametric study run.
Namespace ParametricDataDotNetStandard.Model

    ''' <summary>What was run, from where, when and for how long, with the run log.</summary>
    Public Class StudyInfoModel
        Public Property StudyName As String
        Public Property ModelName As String
        Public Property ScenarioName As String
        Public Property StudySource As String
        Public Property StudyRunStartedTime As DateTime
        Public Property StudyRunDuration As TimeSpan
        ''' <summary>One list per independent collection: a description of each of its parameters.</summary>
        Public Property IndependentInputParameterDescription As New List(Of List(Of String))
        ''' <summary>A description of each dependent parameter.</summary>
        Public Property DependentInputParameterDescription As New List(Of String)
        Public Property RunLog As New List(Of String)
    End Class

End Namespace
