' The program's own parametric-data library: a parametric study's data as written to its results file.
Namespace ParametricDataDotNetStandard.Model

    ''' <summary>
    ''' Holds one study's description, the raw values and the table ProcessData builds from them.
    ''' </summary>
    Public Class ParametricStudyModel
        Public Property StudyInfo As New StudyInfoModel
        Public Property RawData As New RawDataModel
        ''' <summary>
        ''' Stays Nothing until ProcessData runs; each call replaces it with a new object, so later
        ''' changes to RawData show only after another call.
        ''' </summary>
        Public Property ProcessedData As ProcessedDataModel

        ''' <summary>
        ''' Lays the raw data out run by run into ProcessedData. Run r used, for each collection, the
        ''' value index that an odometer over the collections' value counts (last collection
        ''' fastest) shows after r steps; with counts {2, 3}, run 4 used (1, 1).
        ''' </summary>
        Public Sub ProcessData()
            Dim p As New ProcessedDataModel
            Dim raw As RawDataModel = RawData
            Dim numCollections As Integer = raw.IndependentData.Count
            Dim counts(numCollections - 1) As Integer

            For c As Integer = 0 To numCollections - 1
                ' A collection's value count is taken from its first parameter alone, so all its
                ' parameters must list the same number of values; a collection with no parameters
                ' gets 0, and the odometer leaves its index at 0.
                counts(c) = If(raw.IndependentData(c).Count > 0, raw.IndependentData(c)(0).Count, 0)
                For k As Integer = 0 To raw.IndependentData(c).Count - 1
                    ' A missing name still adds an empty column, which keeps one name per
                    ' parameter in the same order as the values added for each run below.
                    If c < raw.IndependentParameterNames.Count AndAlso k < raw.IndependentParameterNames(c).Count Then
                        p.IndependentColumnNames.Add(raw.IndependentParameterNames(c)(k))
                    Else
                        p.IndependentColumnNames.Add("")
                    End If
                Next
            Next
            p.DependentColumnNames.AddRange(raw.DependentParameterNames)

            Dim numDependents As Integer = raw.DependentParameterNames.Count
            ' Sized at least 1 so the arrays exist when there are no dependents; the summary loop
            ' then adds nothing.
            Dim sums(Math.Max(numDependents, 1) - 1) As Double
            Dim mins(Math.Max(numDependents, 1) - 1) As Single
            Dim maxs(Math.Max(numDependents, 1) - 1) As Single
            Dim valueCounts(Math.Max(numDependents, 1) - 1) As Integer

            For run As Integer = 0 To raw.DependentData.Count - 1
                ' Odometer position of this run.
                Dim indices As New List(Of Integer)(New Integer(numCollections - 1) {})
                Dim rest As Integer = run
                ' Last collection first, as the fastest digit: counts {2, 3}, run 4 gives 4 Mod 3
                ' = 1 with rest 1, then 1 Mod 2 = 1, so (1, 1); a run past the product of the
                ' counts wraps round.
                For c As Integer = numCollections - 1 To 0 Step -1
                    If counts(c) > 0 Then
                        indices(c) = rest Mod counts(c)
                        rest \= counts(c)
                    End If
                Next
                p.RunIndependentIndices.Add(indices)

                Dim indValues As New List(Of Single)
                For c As Integer = 0 To numCollections - 1
                    For Each column As List(Of Single) In raw.IndependentData(c)
                        ' A parameter with fewer values than the index gets NaN rather than
                        ' failing.
                        indValues.Add(If(indices(c) < column.Count, column(indices(c)), Single.NaN))
                    Next
                Next
                p.RunIndependentValues.Add(indValues)

                ' A run with no flag counts as not converged.
                Dim converged As Boolean = run < raw.ConvergenceFlag.Count AndAlso raw.ConvergenceFlag(run)
                p.RunConverged.Add(converged)
                ' A copy, so the processed row does not share its list with RawData.
                p.RunDependentValues.Add(New List(Of Single)(raw.DependentData(run)))
                If converged Then
                    p.ConvergedRunCount += 1
                    ' Only as many dependents as both the names and this run's row have.
                    For d As Integer = 0 To Math.Min(numDependents, raw.DependentData(run).Count) - 1
                        Dim v As Single = raw.DependentData(run)(d)
                        If Single.IsNaN(v) OrElse Single.IsInfinity(v) Then Continue For
                        ' The first value counted seeds both minimum and maximum.
                        If valueCounts(d) = 0 OrElse v < mins(d) Then mins(d) = v
                        If valueCounts(d) = 0 OrElse v > maxs(d) Then maxs(d) = v
                        sums(d) += v
                        valueCounts(d) += 1
                    Next
                End If
            Next

            For d As Integer = 0 To numDependents - 1
                If valueCounts(d) > 0 Then
                    p.DependentMinimum.Add(mins(d))
                    p.DependentMaximum.Add(maxs(d))
                    ' Summed in Double and narrowed to Single only for the mean.
                    p.DependentMean.Add(CSng(sums(d) / valueCounts(d)))
                Else
                    ' A dependent with no finite value in any converged run gets NaN for all
                    ' three.
                    p.DependentMinimum.Add(Single.NaN)
                    p.DependentMaximum.Add(Single.NaN)
                    p.DependentMean.Add(Single.NaN)
                End If
            Next

            ProcessedData = p
        End Sub
    End Class

End Namespace
